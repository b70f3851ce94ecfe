// Stand-in for the host API: what the host's features (chains, sets, free-form, ruled, draft
// conic, holes, turning features) share: name, part, plane, work coordinate, feature type, their
// elements in order (1-based Item, Count, Add, Remove, Reverse) and their end points.
using System;
using System.Collections.Generic;
using System.Linq;
using EspritConstants;

namespace Esprit
{
    public partial class Feature : GraphicObject, IFeature
    {
        protected readonly List<IGraphicObject> _elements = new List<IGraphicObject>();
        private object _comGraphicObject;

        public string Name { get; set; } = "";

        public Part Part { get; set; }

        public Plane Plane { get; set; }

        public WorkCoordinate WorkCoordinate { get; set; }

        public espFeatureType Type { get; set; }

        /// <summary>The feature's geometry object (an empty ComFeature: feature geometry is the host's).</summary>
        [NotSaved]
        public object ComGraphicObject => _comGraphicObject ?? (_comGraphicObject = new EspritFeatures.ComFeatureClass());

        /// <summary>The feature's elements (saved with it).</summary>
        public List<IGraphicObject> Elements => _elements;

        public int Count => _elements.Count;

        public IGraphicObject this[int Index] => _elements[Index - 1];

        public void Add(object Element) { if (Element is IGraphicObject g) _elements.Add(g); }

        public void Remove(int Index) => _elements.RemoveAt(Index - 1);

        /// <summary>Removes the elements from Index to the end.</summary>
        public void RemoveEnd(int Index) { if (Index >= 1 && Index <= _elements.Count) _elements.RemoveRange(Index - 1, _elements.Count - Index + 1); }

        /// <summary>Reverses the order of the elements and the direction of each.</summary>
        public void Reverse()
        {
            _elements.Reverse();
            foreach (var e in _elements) e.GetType().GetMethod("Reverse", System.Type.EmptyTypes)?.Invoke(e, null);
        }

        /// <summary>The start or end of the feature (its first element's start, its last element's end).</summary>
        public Point Extremity(espExtremityType Type)
        {
            if (_elements.Count == 0) return null;
            if (Type == espExtremityType.espExtremityEnd) return ExtremityOf(_elements[_elements.Count - 1], espExtremityType.espExtremityEnd);
            if (Type == espExtremityType.espExtremityStart) return ExtremityOf(_elements[0], espExtremityType.espExtremityStart);
            return ExtremityOf(_elements[_elements.Count / 2], espExtremityType.espExtremityMiddle);
        }

        /// <summary>True when the last element ends where the first starts.</summary>
        public bool IsClosed
        {
            get
            {
                var start = Extremity(espExtremityType.espExtremityStart);
                var end = Extremity(espExtremityType.espExtremityEnd);
                return start != null && end != null && (_elements.Count > 1 || !(_elements[0] is Segment)) && start.IsSamePoint(end);
            }
        }

        /// <summary>The enclosed area needs the host's geometry: none here.</summary>
        public double Area => 0;

        internal static Point ExtremityOf(object element, espExtremityType type)
        {
            if (element is Point p) return p;
            var m = element?.GetType().GetMethod("Extremity", new[] { typeof(espExtremityType) });
            return m?.Invoke(element, new object[] { type }) as Point;
        }
    }
}
