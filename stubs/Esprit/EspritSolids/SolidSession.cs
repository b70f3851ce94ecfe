// Stand-in for the host API: EspritSolids.SolidSession (a host object).
using System;
using System.Collections.Generic;

namespace EspritSolids
{
    public partial class SolidSession : ISolidSelections
    {
        /// <summary>The entity with that tag; throws when there is none.</summary>
        public SolidEntity GetSolidEntity(int tag) => SolidEntity.FromTag(tag) ?? throw new ArgumentException("No entity with tag " + tag);
    }
}
