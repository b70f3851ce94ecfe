// Stand-in for the host API: creating a feature set.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeatureSets
    {
        public FeatureSet Add() => Create(new FeatureSet());
    
        public FeatureSet Add(espFeatureType Type) => Create(new FeatureSet { Type = Type });
    }
}
