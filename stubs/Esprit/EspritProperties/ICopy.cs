// Stand-in for the host API: EspritProperties.ICopy (a host interface): copies an object's values
// into another object of its kind.
using System;

namespace EspritProperties
{
    public partial interface ICopy
    {
        void CopyTo(object Target);
    }
}
