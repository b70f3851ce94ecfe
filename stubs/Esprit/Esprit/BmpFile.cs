// Stand-in for the host API: Esprit.BmpFile (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class BmpFile
    {
        public int Height { get; set; }
        public int Width { get; set; }
    }
}
