// Stand-in for the host API: the properties of a property group held in another group, as the
// stand-in's document file keeps them (written and read under the group's element).
using System.Collections.Generic;

namespace EspritProperties
{
    public partial class CustomProperties
    {
        /// <summary>Stand-in side: this group's properties, for the document file.</summary>
        public IEnumerable<CustomProperty> Properties => this;
    }
}
