// Stand-in for the host API: a point feature (hole pattern): its points (1-based Item, Count,
// Add, Remove), its plane and its hole values.
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeaturePtop
    {
        private readonly EspritCollection<Point> _points = new EspritCollection<Point>();

        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espFeaturePtop; set { } }

        /// <summary>The feature's points (saved with it; not objects of the document).</summary>
        public EspritCollection<Point> Points => _points;

        public Point this[int Index] => _points[Index];

        public int Count => _points.Count;

        public void Add(Point Point) => _points.Add(Point);

        public void Remove(int Index) => _points.Remove(Index);

        public string Name { get; set; } = "";
        public Plane Plane { get; set; }
        public double Depth { get; set; }
        public double Diameter { get; set; }
        public bool Through { get; set; }
    }
}
