// Stand-in for the host API: a station's automatic tool change, the spelling ToolUtilities uses
// for AutoToolChanger (one value).
namespace Esprit
{
    public partial class Station
    {
        [NotSaved]
        public bool AutomaticToolChange { get => AutoToolChanger; set => AutoToolChanger = value; }
    }
}
