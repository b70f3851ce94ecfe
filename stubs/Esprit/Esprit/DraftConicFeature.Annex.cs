// Stand-in for the host API: a feature's type code.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class DraftConicFeature
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espDraftConicFeature; set { } }
    }
}
