/*
 * Extends the COM IDTExtensibility2 add-in interface with naming, output-window trace level and
 * resource-localization members.
 */
namespace CallaNia.AnnexLibraries
{
    using Extensibility;

    public interface IEspritAddIn : IDTExtensibility2
    {
        #region Properties

        string Name { get; }

        string FriendlyName { get; }

        System.Diagnostics.TraceLevel OutputWindowTraceLevel { get; }

        /// <summary>
        /// Unlike the other properties, this one is settable.
        /// </summary>
        System.Globalization.CultureInfo ResourcesCulture { get; set; }

        #endregion

        #region Methods

        void LocalizeRegistration();

        #endregion
    }
}
