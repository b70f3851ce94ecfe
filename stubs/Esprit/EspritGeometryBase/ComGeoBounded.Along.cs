// Stand-in for the host API: a bounded element's length, the point at a distance along it, its
// bounding box and its limiting at a point, computed from its parametric form (the classes with
// an exact length or their own end points give those).
using System;
using EspritGeometry;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded
    {
        private const int Steps = 256;

        public double Length
        {
            get
            {
                double length = 0;
                IComPoint previous = PointAt(StartValue);
                for (int i = 1; i <= Steps; i++)
                {
                    IComPoint next = PointAt(StartValue + (EndValue - StartValue) * i / Steps);
                    length += previous.DistanceTo(next);
                    previous = next;
                }
                return length;
            }
        }

        /// <summary>The point at this distance from the start, along the element.</summary>
        public IComPoint PointAlong(double Distance)
        {
            double walked = 0;
            IComPoint previous = PointAt(StartValue);
            for (int i = 1; i <= Steps; i++)
            {
                IComPoint next = PointAt(StartValue + (EndValue - StartValue) * i / Steps);
                double step = previous.DistanceTo(next);
                if (walked + step >= Distance && step > 0)
                {
                    double f = (Distance - walked) / step;
                    return new ComPoint(previous.X + (next.X - previous.X) * f, previous.Y + (next.Y - previous.Y) * f, previous.Z + (next.Z - previous.Z) * f);
                }
                walked += step;
                previous = next;
            }
            return previous;
        }

        /// <summary>The smallest and largest corners of the element's axis-aligned box.</summary>
        public void Box(ref IComPoint MinPoint, ref IComPoint MaxPoint)
        {
            double[] min = { double.MaxValue, double.MaxValue, double.MaxValue }, max = { double.MinValue, double.MinValue, double.MinValue };
            for (int i = 0; i <= Steps; i++)
            {
                IComPoint p = PointAt(StartValue + (EndValue - StartValue) * i / Steps);
                double[] c = { p.X, p.Y, p.Z };
                for (int k = 0; k < 3; k++) { min[k] = Math.Min(min[k], c[k]); max[k] = Math.Max(max[k], c[k]); }
            }
            MinPoint = new ComPoint(min[0], min[1], min[2]);
            MaxPoint = new ComPoint(max[0], max[1], max[2]);
        }

        /// <summary>Cuts the element at the point: geoEndPoint keeps the part before it, geoStartPoint the part after.</summary>
        public virtual void Limit(IComPoint Point, geoExtremityType Extremity)
        {
            if (this is ComSegment segment)
            {
                var copy = new ComPoint(Point.X, Point.Y, Point.Z);
                if (Extremity == geoExtremityType.geoEndPoint) segment.EndPoint = copy; else segment.StartPoint = copy;
            }
        }
    }
}
