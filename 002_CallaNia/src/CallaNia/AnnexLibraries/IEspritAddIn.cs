namespace CallaNia.AnnexLibraries
{
    using Extensibility;

    /// <summary>
    /// Contract for an add-in the host loads through the standard extensibility interface, adding a
    /// step that localizes its registration.
    /// </summary>
    public interface IEspritAddIn : IDTExtensibility2
    {
        #region Methods

        void LocalizeRegistration();

        #endregion
    }
}
