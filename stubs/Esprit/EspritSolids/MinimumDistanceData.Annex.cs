// Stand-in for the host API: a minimum distance query between two entities.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace EspritSolids
{
    public partial class MinimumDistanceData
    {
        public MinimumDistanceItem Item1 { get; } = new MinimumDistanceItem();

        public MinimumDistanceItem Item2 { get; } = new MinimumDistanceItem();

        public double Distance { get; set; }
    }
}
