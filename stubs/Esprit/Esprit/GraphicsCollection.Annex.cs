// Stand-in for the host API: adding one object to the document: a document object as it is, or a
// geometry element (point, segment, arc, circle, line) that becomes the matching document object.
using System;
using EspritGeometryBase;

namespace Esprit
{
    public partial class GraphicsCollection
    {
        /// <summary>Adds the object or geometry element and returns the document object that holds it.</summary>
        public GraphicObject Add(object Element)
        {
            GraphicObject created;
            switch (Element)
            {
                case GraphicObject g: created = g; break;
                case IComPoint p: created = new Point(p.X, p.Y, p.Z); break;
                case IComSegment s: created = new Segment { XStart = s.StartPoint.X, YStart = s.StartPoint.Y, ZStart = s.StartPoint.Z, XEnd = s.EndPoint.X, YEnd = s.EndPoint.Y, ZEnd = s.EndPoint.Z }; break;
                case IComArc a:
                    created = new Arc { X = a.CenterPoint.X, Y = a.CenterPoint.Y, Z = a.CenterPoint.Z, Radius = a.Radius, StartAngle = a.StartAngle, EndAngle = a.EndAngle, Ux = a.U.X, Uy = a.U.Y, Uz = a.U.Z, Vx = a.V.X, Vy = a.V.Y, Vz = a.V.Z };
                    break;
                case IComCircle c:
                    created = new Circle { X = c.CenterPoint.X, Y = c.CenterPoint.Y, Z = c.CenterPoint.Z, Radius = c.Radius, Ux = c.U.X, Uy = c.U.Y, Uz = c.U.Z, Vx = c.V.X, Vy = c.V.Y, Vz = c.V.Z };
                    break;
                case IComLine l: created = new Line { X = l.Point.X, Y = l.Point.Y, Z = l.Point.Z, Ux = l.Vector.X, Uy = l.Vector.Y, Uz = l.Vector.Z }; break;
                default: throw new ArgumentException("Element type not supported");
            }
            ((EspritCollection<GraphicObject>)this).Add(created);
            return created;
        }
    }
}
