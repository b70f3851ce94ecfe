// Stand-in for the host API: EspritGeometryBase.ComGeoBounded (a host object).
using System;
using System.Collections.Generic;

namespace EspritGeometryBase
{
    public partial class ComGeoBounded : ComGeoBase
    {
        /// <summary>A curve made here is held by no document, so deleting it leaves nothing to remove.</summary>
        public void DeleteObject() { }
    }
}
