// Stand-in for the host API: a curve through its points.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Curve : ICurve
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espCurve; set { } }

        public Point Extremity(espExtremityType Type) => Points.Count == 0 ? null : Type == espExtremityType.espExtremityStart ? Points[0] : Type == espExtremityType.espExtremityEnd ? Points[Points.Count - 1] : Points[Points.Count / 2];

        public void Reverse() => Points.Reverse();

        public double MinCurvature => 0;
    
        /// <summary>Curvature needs the host's curve modelling: none here.</summary>
        public double MaxCurvature => 0;
    
        /// <summary>The curve's defining points, in order.</summary>
        public List<Point> Points { get; } = new List<Point>();
    }
}
