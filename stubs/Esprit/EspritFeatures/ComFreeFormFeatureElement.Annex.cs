// Stand-in for the host API: one element of a free-form feature: its object (solid, face, ...), its type and values.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritFeatures
{
    public partial class ComFreeFormFeatureElement
    {
        public object Object { get; set; }

        public espFreeFormElementType Type { get; set; }

        public bool IsSurfaceNormalReversed { get; set; }

        public EspritProperties.CustomProperties CustomProperties { get; set; } = new EspritProperties.CustomProperties();
    }
}
