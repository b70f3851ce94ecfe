// Stand-in for the host API: moving, turning, scaling, reflecting and projecting an object. Each
// call changes the object itself, or a copy of it when Copy is true, and returns what it changed.
namespace EspritGeometryBase
{
    public partial interface IManipulation
    {
        /// <summary>Applies the matrix: local coordinates of the matrix become world ones (P + xU + yV + zW).</summary>
        object ManipulateByMatrix(IComMatrix Matrix, bool Copy);

        /// <summary>Applies a mirror matrix.</summary>
        object Mirror(IComMatrix Matrix, bool Copy);

        /// <summary>Turns by Angle (radians, counter-clockwise looking down the axis) about the axis line.</summary>
        object Rotate(IComLine Axis, double Angle, bool Copy);

        /// <summary>Scales about Center by Factor.</summary>
        object Scale(IComPoint Center, double Factor, bool Copy);

        /// <summary>Reflects through the line (a half turn about it).</summary>
        object SymmetryByLine(IComLine Line, bool Copy);

        /// <summary>Reflects through the point.</summary>
        object SymmetryByPoint(IComPoint Point, bool Copy);

        /// <summary>Moves by the vector.</summary>
        object Translate(IComVector Vector, bool Copy);

        /// <summary>A copy projected along the matrix's W onto its UV plane through P.</summary>
        object ProjectW(IComMatrix Matrix);
    }
}
