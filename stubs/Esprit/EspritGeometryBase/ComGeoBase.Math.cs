// Stand-in for the host API: what every geometry object of EspritGeometry shares (copy,
// transformation by a matrix).
using System;

namespace EspritGeometryBase
{
    public partial class ComGeoBase
    {
        /// <summary>A copy of this geometry object.</summary>
        public virtual ComGeoBase Clone() => (ComGeoBase)MemberwiseClone();

        /// <summary>Moves the object from the matrix's local space to world space.</summary>
        public virtual void Transform(IComMatrix matrix) { }
    }
}
