// Stand-in for the host API: a point feature's hole values, part, work coordinate and order.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeaturePtop
    {
        private object _comGraphicObject;

        [NotSaved]
        public object ComGraphicObject => _comGraphicObject ?? (_comGraphicObject = new EspritFeatures.ComFeatureClass());

        public Part Part { get; set; }

        public WorkCoordinate WorkCoordinate { get; set; }

        public espFeatureType Type { get; set; }

        public double BottomAngle { get; set; }

        public double ChamferAngle { get; set; }

        public double CounterBoreDepth { get; set; }

        public double CounterBoreDiameter { get; set; }

        public void Insert(int Index, Point Point) => Points_Insert(Index, Point);

        private void Points_Insert(int index, Point point) { var all = new List<Point>(Points); all.Insert(Math.Max(0, Math.Min(all.Count, index - 1)), point); Points.Clear(); foreach (var p in all) Points.Add(p); }

        public void Reverse() { var all = new List<Point>(Points); all.Reverse(); Points.Clear(); foreach (var p in all) Points.Add(p); }
    
        public Point Extremity(espExtremityType Type) => Count == 0 ? null : Type == espExtremityType.espExtremityEnd ? this[Count] : Type == espExtremityType.espExtremityStart ? this[1] : this[(Count + 1) / 2];
    }
}
