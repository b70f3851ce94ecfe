// Stand-in for the host API: a spindle's custom definition (a CustomSpindle for custom spindles).
namespace Esprit
{
    public partial class Spindle
    {
        [NotSaved]
        public object CustomSpindleDefinition { get; set; }
    }
}
