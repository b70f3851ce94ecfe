// Stand-in for the host API: a feature's type code.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeatureSet : IFeatureSet
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espFeatureSet; set { } }
    }
}
