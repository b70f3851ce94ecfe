// Stand-in for the host API: the program's options, as Factory.CreateConfiguration returns them.
namespace ESPRIT.OptionsConfiguration
{
    public partial class Options
    {
        public AutoSaveOptions AutoSave { get; } = new AutoSaveOptions();
    }
}
