// Stand-in for the host API: a feature's type code.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FreeFormFeature
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espFreeFormFeature; set { } }
    
        private readonly List<EspritFeatures.ComFreeFormFeatureElement> _freeFormElements = new List<EspritFeatures.ComFreeFormFeatureElement>();

        public new int Count => _freeFormElements.Count;

        public EspritFeatures.ComFreeFormFeatureElement Add(object Element, espFreeFormElementType Type) { var e = new EspritFeatures.ComFreeFormFeatureElement { Object = Element, Type = Type }; _freeFormElements.Add(e); return e; }
    
        public new EspritFeatures.ComFreeFormFeatureElement this[int Index] => _freeFormElements[Index - 1];
    }
}
