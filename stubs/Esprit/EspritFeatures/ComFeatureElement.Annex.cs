// Stand-in for the host API: a feature element's marker and custom properties.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritFeatures
{
    public partial class ComFeatureElement
    {
        public geoFeatureMarker Marker { get; set; }

        public EspritProperties.CustomProperties CustomProperties { get; set; } = new EspritProperties.CustomProperties();
    }
}
