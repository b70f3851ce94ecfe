// Stand-in for the host API: adding geometry elements to the document as graphic objects. The
// stand-in makes a Point for each point element; other kinds of element give no object.
using System.Collections;
using System.Collections.Generic;
using EspritGeometryBase;

namespace Esprit
{
    public partial class GraphicsCollection
    {
        /// <summary>Adds the elements (an array of ComGeoBase) and returns the new objects as an array.</summary>
        public object AddElements(object Elements)
        {
            var created = new List<GraphicObject>();
            foreach (var element in (IEnumerable)Elements)
            {
                if (element is IComPoint p)
                {
                    var point = new Point(p.X, p.Y, p.Z);
                    Add(point);
                    created.Add(point);
                }
            }
            return created.ToArray();
        }
    }
}
