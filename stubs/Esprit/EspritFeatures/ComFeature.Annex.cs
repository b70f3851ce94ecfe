// Stand-in for the host API: a feature geometry object's elements (1-based Item, Count, Add) and
// its snap points.
using System;
using System.Collections.Generic;
using EspritGeometryBase;

namespace EspritFeatures
{
    public partial class ComFeature
    {
        private readonly List<ComFeatureElement> _elements = new List<ComFeatureElement>();

        public List<ComFeatureElement> Elements => _elements;

        public int Count => _elements.Count;

        public ComFeatureElement this[int Index] => _elements[Index - 1];

        /// <summary>Adds an element (a ComFeatureElement, or geometry that becomes one).</summary>
        public ComFeatureElement Add(object Element)
        {
            var element = Element as ComFeatureElement ?? new ComFeatureElement { ElementObject = Element };
            _elements.Add(element);
            return element;
        }

        /// <summary>The start or end point of the feature (of its first or last bounded element).</summary>
        public IComPoint SnapPoint(geoSnapType SnapType)
        {
            if (_elements.Count == 0) return null;
            var element = SnapType == geoSnapType.geoEndPoint ? _elements[_elements.Count - 1] : _elements[0];
            var bounded = element.ElementObject as ComGeoBounded;
            return bounded?.SnapPoint(SnapType);
        }
    }
}
