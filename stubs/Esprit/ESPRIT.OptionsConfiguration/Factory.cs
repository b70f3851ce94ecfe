// Stand-in for the host API: ESPRIT.OptionsConfiguration.Factory, which reads the program's
// options (the auto-save settings here).
namespace ESPRIT.OptionsConfiguration
{
    public static partial class Factory
    {
        /// <summary>The options as they stand now (readOnly: the copy is not written back).</summary>
        public static Options CreateConfiguration(bool readOnly) => new Options();
    }
}
