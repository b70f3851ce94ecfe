// Stand-in for the host API: a feature's type code.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class RuledFeature
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espRuledFeature; set { } }
    
        EspritFeatures.ComFeatureElement IRuledFeature.this[int Index] => new EspritFeatures.ComFeatureElement { ElementObject = _elements[Index - 1] };
    }
}
