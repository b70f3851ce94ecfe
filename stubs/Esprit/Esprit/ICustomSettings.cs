// Stand-in for the host API: Esprit.ICustomSettings (a host interface), the custom settings of a
// technology or of the document, by number or Name.
using System;
using System.Collections.Generic;

namespace Esprit
{
    public partial interface ICustomSettings : IEnumerable<CustomSetting>
    {
        int Count { get; }
        CustomSetting this[object index] { get; }
    }
}
