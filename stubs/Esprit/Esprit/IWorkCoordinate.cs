// Stand-in for the host API: a work coordinate (its numbers, offsets and planes).
namespace Esprit
{
    public interface IWorkCoordinate
    {
        string Key { get; }

        int NumberStandard { get; set; }

        int NumberAdditional { get; set; }

        double RotaryClearance { get; set; }

        int RotateType { get; set; }

        Plane Plane { get; set; }

        Plane WorkPlane { get; set; }

        double XOffset { get; set; }

        double YOffset { get; set; }

        double ZOffset { get; set; }

        double Angle { get; set; }
    }
}
