// Stand-in for the host API: Esprit.ESPBOUNDINGBOX (a host structure).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial struct ESPBOUNDINGBOX
    {
        public double MinPointx;
        public double MinPointy;
        public double MinPointz;
        public double MaxPointx;
        public double MaxPointy;
        public double MaxPointz;
    }
}
