/*
 * Exposes an ESPRIT add-in to COM and connects it to the host through a connection manager. The
 * manager is created lazily the first time it is read, and assigning it through the private setter
 * moves the three event subscriptions from the old manager to the new one. On connect, the handler
 * looks up an "Auto Park" user technology subfolder into Main.dataFolder and traces the result. On
 * document initialize, it stores the document and its lathe machine setup in Main's shared fields
 * and, once those checks pass, asks Main for park positions. On shutdown, it releases the COM
 * objects held in those fields. Settings supply the trace level and previous language; resources
 * supply the strings and culture.
 */
using System;
using System.Diagnostics;
using System.Reflection;
using CallaNia.AnnexLibraries;
using CallaNia.AnnexLibraries.EspritAnnex;
using CallaNia.AnnexLibraries.UtilityAnnex;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CallaNia.EspritZaldaNoAddIns.AutoPark {
    /// <summary>
    /// With ClassInterfaceType.None no class interface is generated, so COM clients reach the
    /// object only through the interfaces it implements, under this GUID and ProgId.
    /// </summary>
    [ComVisible(true), Guid("4284189e-6556-40d0-a7c3-4d10edd3980e"), ProgId("BraveFen.Connect"), ClassInterface(ClassInterfaceType.None)]
    public sealed class Connect : EspritAddIn {

        #region "Constructors"

        public Connect () {
        }

        #endregion

        #region "Private Properties"

        private IConnectionManager _ConnectionManager {

            get { return __ConnectionManager; }
            // The setter runs under a lock on this instance, so two assignments cannot interleave
            // their detach and attach steps.
            [MethodImpl(MethodImplOptions.Synchronized)]

            set {
                // New delegate instances still remove the earlier subscriptions, because delegate
                // equality compares target and method. Reassigning the same manager therefore
                // leaves exactly one subscription per event rather than two.
                var _EspritApplicationShutdownEventHandler = new IConnectionManager.EspritApplicationShutdownEventHandler(_ConnectionManager_EspritApplicationShutdown);
                var _DocumentInitializeEventHandler = new IConnectionManager.DocumentInitializeEventHandler(_ConnectionManager_DocumentInitialize);
                var _AddInConnectEventHandler = new IConnectionManager.AddInConnectEventHandler(_ConnectionManager_AddInConnect);
                // Detaching first stops a replaced manager from raising events into this instance
                // after it has been swapped out.
                if (__ConnectionManager != null) {
                    __ConnectionManager.EspritApplicationShutdown -= _EspritApplicationShutdownEventHandler;
                    __ConnectionManager.DocumentInitialize -= _DocumentInitializeEventHandler;
                    __ConnectionManager.AddInConnect -= _AddInConnectEventHandler;
                }
                __ConnectionManager = value;
                if (__ConnectionManager != null) {
                    __ConnectionManager.EspritApplicationShutdown += _EspritApplicationShutdownEventHandler;
                    __ConnectionManager.DocumentInitialize += _DocumentInitializeEventHandler;
                    __ConnectionManager.AddInConnect += _AddInConnectEventHandler;
                }
            }

        }
        private IConnectionManager __ConnectionManager;

        #endregion

        #region "Protected Properties"

        protected override IConnectionManager ConnectionManager {

            get {
                // The first read creates the manager and assigns it through the private setter,
                // which subscribes the handlers. Later reads return the same instance.
                if (_ConnectionManager == null) {
                    _ConnectionManager = new ConnectionManager();
                }
                return _ConnectionManager;
            }

        }

        #endregion

        #region "Public Properties"

        public override string Description {
            get { return My.Resources.Resources.AddInDescription; }
        }

        public override string FriendlyName {
            get { return My.Resources.Resources.AddInFriendlyName; }
        }

        protected override int LoadBehavior {
            get { return -1; }
        }

        public override string Name {
            get { return Assembly.GetExecutingAssembly().GetName().Name; }
        }

        public override TraceLevel OutputWindowTraceLevel {

            get {
                return My.MySettingsProperty.Settings.OutputWindowTraceLevel;
            }

        }

        protected override int? PreviousLanguage {

            get {
                var _returnPreviousLanguage = default(int?);
                // Any exception thrown while reading the stored setting is swallowed, and the
                // getter returns null.
                try {
                    _returnPreviousLanguage = My.MySettingsProperty.Settings.PreviousLanguage;
                }
                catch (Exception ex) {
                }
                return _returnPreviousLanguage;
            }

            set {
                var settings = My.MySettingsProperty.Settings;
                // Assigning null is ignored and the stored value is kept. A non-null value is
                // saved at once, so it persists immediately.
                if (value != null) {
                    settings.PreviousLanguage = (int)value;
                    settings.Save();
                }
            }

        }

        protected override System.Globalization.CultureInfo ResourcesCulture {

            get {
                return My.Resources.Resources.Culture;
            }

            set {
                My.Resources.Resources.Culture = value;
            }

        }

        #endregion

        #region "COM Registration Functions"

        /// <summary>
        /// COM registration of the assembly calls this method with the type being registered. It
        /// records the add-in under that type's fully qualified name, using the resource name and
        /// description.
        /// </summary>
        [ComRegisterFunction()]
        public static void RegisterFunction (Type t) {
            AddInRegistrationUtilities.RegisterEspritAddIn(AddInRegistrationUtilities.GetFullyQualifiedName(t), My.Resources.Resources.AddInFriendlyName, My.Resources.Resources.AddInDescription, -1);
        }

        #endregion

        #region "Event Handlers"

        private void _ConnectionManager_AddInConnect (Esprit.Application espritApplication) {
            // The data-folder trace is written on both paths, so the value Main.dataFolder holds
            // after the lookup appears even when the subfolder is missing. The failure path adds
            // an Error-level message.
            if (EspritAddInUtilities.HasUserTechnologySubFolder("Auto Park", ref Main.dataFolder)) {
                OutputWindowUtilities.WriteTrace(espritApplication, TraceLevel.Info, StringUtilities.SafeFormat(My.Resources.Resources.DataFolder, "Data folder = {0}", Main.dataFolder));
            }
            else {
                OutputWindowUtilities.WriteTrace(espritApplication, TraceLevel.Info, StringUtilities.SafeFormat(My.Resources.Resources.DataFolder, "Data folder = {0}", Main.dataFolder));
                OutputWindowUtilities.WriteTrace(espritApplication, TraceLevel.Error, My.Resources.Resources.DataFolderNotFound);
            }
        }

        private void _ConnectionManager_DocumentInitialize (Esprit.Document espritDocument, string fileName) {
            // The document is stored before the null check, so Main reflects the current document
            // even when it is null. Main.latheMachineSetup is likewise assigned before it is
            // validated, and it stays set if the check fails.
            Main.activeDocument = espritDocument;
            if (Main.activeDocument == null) {
                return;
            }
            Main.latheMachineSetup = Main.activeDocument.LatheMachineSetup;
            if (!AddInUtilities.MemberExists(Main.activeDocument, Main.latheMachineSetup, "Document.LatheMachineSetup")) {
                return;
            }
            // A document with no file name stops here, after the shared fields are set but before
            // park positions are read.
            if (fileName == null) {
                return;
            }
            Main.TryGetMachineToolParkPositions();
        }

        /// <summary>
        /// Each of the three COM objects held in Main is fully released only when its field is
        /// non-null. graphicsCollection is never assigned in this class.
        /// </summary>
        private void _ConnectionManager_EspritApplicationShutdown () {
            if (Main.latheMachineSetup != null) {
                Marshal.FinalReleaseComObject(Main.latheMachineSetup);
            }
            if (Main.graphicsCollection != null) {
                Marshal.FinalReleaseComObject(Main.graphicsCollection);
            }
            if (Main.activeDocument != null) {
                Marshal.FinalReleaseComObject(Main.activeDocument);
            }
        }

        #endregion

    }
}
