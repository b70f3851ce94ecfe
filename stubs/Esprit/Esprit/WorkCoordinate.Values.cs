// Stand-in for the host API: a work coordinate's name, numbers, offsets and planes.
namespace Esprit
{
    public partial class WorkCoordinate : IWorkCoordinate
    {
        public string Name { get; set; } = "";

        public int NumberStandard { get; set; }

        public int NumberAdditional { get; set; }

        public double RotaryClearance { get; set; }

        public int RotateType { get; set; }

        public Plane Plane { get; set; }

        public Plane WorkPlane { get; set; }

        public double XOffset { get; set; }

        public double YOffset { get; set; }

        public double ZOffset { get; set; }

        public double Angle { get; set; }
    }
}
