// Stand-in for the host API: an operation of the part: its type code and suppression state.
using EspritConstants;

namespace Esprit
{
    public partial class PartOperation
    {
        public override espGraphicObjectType GraphicObjectType { get => espGraphicObjectType.espOperation; set { } }

        /// <summary>True when the operation is suppressed (left out of CL output).</summary>
        public bool Suppress { get; set; }
    }
}
