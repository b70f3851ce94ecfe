// Stand-in for the host API: creating a free-form feature.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FreeFormFeatures
    {
        public FreeFormFeature Add() => Create(new FreeFormFeature());
    }
}
