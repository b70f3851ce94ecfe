// Stand-in for the host API: Esprit.CadFile (a host object).
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial class CadFile
    {
        public string FileName { get; set; }
    }
}
