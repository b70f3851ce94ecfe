// Stand-in for the host API: what every feature offers.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial interface IFeature
    {
        object ComGraphicObject { get; }

        bool Grouped { get; set; }

        string Name { get; set; }
    }
}
