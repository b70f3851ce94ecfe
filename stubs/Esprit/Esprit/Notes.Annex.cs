// Stand-in for the host API: a Notes object's plane normal.
using System;
using System.Collections.Generic;
using EspritConstants;

namespace Esprit
{
    public partial class Notes
    {
        public double Wx { get; set; }

        public double Wy { get; set; }

        public double Wz { get; set; } = 1;
    }
}
