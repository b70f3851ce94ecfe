// Stand-in for the host API: adding a chain at its start point.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class FeatureChains
    {
        /// <summary>Creates an empty chain starting at the point and adds it to the document.</summary>
        public FeatureChain Add(Point StartPoint) => Create(new FeatureChain { StartPoint = StartPoint });
    }
}
