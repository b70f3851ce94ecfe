// Stand-in for the host API: a regular polygon's segments.
using System;
using System.Collections.Generic;
using EspritConstants;
using EspritGeometry;
using EspritGeometryBase;

namespace EspritGeometryRoutines
{
    public partial class GeoUtility
    {
        /// <summary>The sides of a regular polygon in the XY plane around the centre, starting at StartAngle.</summary>
        public object[] Polygon(IComPoint Center, espPolygonType PolygonType, double Diameter, double StartAngle, int NumberOfSides)
        {
            double radius = Diameter / 2;
            if (PolygonType == espPolygonType.espPolygonCircumscribedDiameter) radius /= Math.Cos(Math.PI / NumberOfSides);
            var corners = new List<ComPoint>();
            for (int i = 0; i < NumberOfSides; i++)
            {
                double a = StartAngle + 2 * Math.PI * i / NumberOfSides;
                corners.Add(new ComPoint(Center.X + radius * Math.Cos(a), Center.Y + radius * Math.Sin(a), Center.Z));
            }
            var sides = new object[NumberOfSides];
            for (int i = 0; i < NumberOfSides; i++) sides[i] = new ComSegmentClass { StartPoint = corners[i], EndPoint = corners[(i + 1) % NumberOfSides] };
            return sides;
        }
    }
}
