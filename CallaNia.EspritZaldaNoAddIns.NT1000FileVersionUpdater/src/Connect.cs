/*
 * Registers the add-in with ESPRIT through COM and routes the connection manager's events into
 * static state held by Main and ApplicationManager. The first read of ConnectionManager creates
 * the manager, and assigning it through _ConnectionManager subscribes the five handlers.
 * Connecting hands the Application to ApplicationManager, and disconnecting clears it.
 * Initializing a document caches the document, its lathe setup and custom properties in Main,
 * verifies the required members, and runs the NT1000 update for matching machines. Closing clears
 * the active document, and host shutdown releases the cached COM objects.
 */
using Esprit;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CallaNia.EspritZaldaNoAddIns.NT1000FileVersionUpdater {

    /// <summary>
    /// ClassInterfaceType.None exposes no generated class interface, so COM clients reach the
    /// object only through the interfaces it implements.
    /// </summary>
    [ProgId("NT1000FileVersionUpdater.Connect"),
        Guid("f46a4ae0-86c0-4db5-81c3-55eed1db7e90"), ComVisible(true), ClassInterface(ClassInterfaceType.None)]

    public sealed class Connect : AnnexLibraries.EspritAddIn {
        /// <summary>
        /// This field is only written through the _ConnectionManager setter, so event subscriptions
        /// always follow the stored instance.
        /// </summary>
        [field: AccessedThroughProperty("_ConnectionManager")]
        private AnnexLibraries.IConnectionManager __ConnectionManager;

        public Connect() {
        }

        private AnnexLibraries.IConnectionManager _ConnectionManager {
            get {
                return __ConnectionManager;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                // Fresh delegates are built on every set; the -= calls below still remove earlier
                // subscriptions because delegate equality compares target and method, not
                // instance.
                var argExtDocumentClosedHandler = new AnnexLibraries.IConnectionManager.DocumentClosedEventHandler(_ConnectionManager_DocumentClosed);
                var argExtDocumentInitializeHandler = new AnnexLibraries.IConnectionManager.DocumentInitializeEventHandler(_ConnectionManager_DocumentInitialize);
                var argExtEspritApplicationShutdownHandler = new AnnexLibraries.IConnectionManager.EspritApplicationShutdownEventHandler(_ConnectionManager_EspritApplicationShutdown);
                var argExtAddInDisconnectHandler = new AnnexLibraries.IConnectionManager.AddInDisconnectEventHandler(_ConnectionManager_AddInDisconnect);
                var argExtAddInConnectHandler = new AnnexLibraries.IConnectionManager.AddInConnectEventHandler(_ConnectionManager_AddInConnect);

                // The old manager is unsubscribed first; otherwise it would keep calling these
                // handlers and keep this object reachable.
                if (__ConnectionManager != null) {
                    __ConnectionManager.AddInDisconnect -= argExtAddInDisconnectHandler;
                    __ConnectionManager.DocumentInitialize -= argExtDocumentInitializeHandler;
                    __ConnectionManager.DocumentClosed -= argExtDocumentClosedHandler;
                    __ConnectionManager.EspritApplicationShutdown -= argExtEspritApplicationShutdownHandler;
                    __ConnectionManager.AddInConnect -= argExtAddInConnectHandler;
                }
                __ConnectionManager = value;
                if (__ConnectionManager != null) {
                    __ConnectionManager.AddInDisconnect += argExtAddInDisconnectHandler;
                    __ConnectionManager.DocumentInitialize += argExtDocumentInitializeHandler;
                    __ConnectionManager.DocumentClosed += argExtDocumentClosedHandler;
                    __ConnectionManager.EspritApplicationShutdown += argExtEspritApplicationShutdownHandler;
                    __ConnectionManager.AddInConnect += argExtAddInConnectHandler;
                }
            }
        }
        [SuppressMessage("CodeQuality", "IDE0079:Remove unnecessary suppression", Justification = "<Pending>")]
        [SuppressMessage("Vulnerability", "S2933:Fields that are only assigned in the constructor should be \"readonly\"", Justification = "<Pending>")]
        protected override AnnexLibraries.IConnectionManager ConnectionManager {
            get {
                // The first read creates the manager and, through the setter, subscribes the
                // handlers; later reads return that same instance.
                if (_ConnectionManager is null) {
                    _ConnectionManager = new AnnexLibraries.EspritAnnex.ConnectionManager();
                }
                return _ConnectionManager;
            }
        }

        public override string Description {
            get {
                return My.Resources.Resources.AddInDescription;
            }
        }

        public override string FriendlyName {
            get {
                return My.Resources.Resources.AddInFriendlyName;
            }
        }

        protected override int LoadBehavior {
            get {
                // This is the same -1 that RegisterFunction passes as its last argument at
                // registration.
                return -1;
            }
        }

        public override string Name {
            get {
                // This is the simple assembly name, without version, culture or key.
                return Assembly.GetExecutingAssembly().GetName().Name;
            }
        }

        public override TraceLevel OutputWindowTraceLevel {
            get {
                return My.MySettingsProperty.Settings.OutputWindowTraceLevel;
            }
        }

        protected override int? PreviousLanguage {
            get {
                int? Result;

                // Any failure while reading the setting yields null, meaning no previous language;
                // the ProjectData calls set and then reset the VB Err state.
                try {
                    Result = My.MySettingsProperty.Settings.PreviousLanguage;
                }
                catch (Exception ex) {
                    ProjectData.SetProjectError(ex);
                    Result = null;
                    ProjectData.ClearProjectError();
                }

                return Result;
            }
            set {
                var settings = My.MySettingsProperty.Settings;

                // A null value is ignored: the stored language is left unchanged and Save runs
                // only when a value is written.
                if (value.HasValue) {
                    settings.PreviousLanguage = value.Value;
                    settings.Save();
                }
            }
        }

        protected override CultureInfo ResourcesCulture {
            get {
                return My.Resources.Resources.Culture;
            }
            set {
                My.Resources.Resources.Culture = value;
            }
        }

        #region Component Category Registration

        [ComRegisterFunction()]
        public static void RegisterFunction(Type t) {
            AnnexLibraries.AddInRegistrationUtilities.RegisterEspritAddIn(AnnexLibraries.AddInRegistrationUtilities.GetFullyQualifiedName(t),
                                                                          My.Resources.Resources.AddInFriendlyName, My.Resources.Resources.AddInDescription, -1);
        }

        #endregion Component Category Registration
        /// <summary>
        /// espritShuttingDown is unused. Only the document reference is dropped; latheMachineSetup
        /// and setupProperties in Main keep their last values.
        /// </summary>
        private void _ConnectionManager_DocumentClosed(bool espritShuttingDown) {
            Main.activeDocument = null;
        }

        private void _ConnectionManager_DocumentInitialize(Document espritDocument, string fileName) {
            bool fileNameIsEst;

            // The assignment comes before the null check, so a null document also clears the
            // previous one.
            Main.activeDocument = espritDocument;

            if (Main.activeDocument is null) {
                return;
            }

            // The value is read first and then passed to MemberExists with a label built by
            // nameof, for example "Document.LatheMachineSetup".
            Main.latheMachineSetup = Main.activeDocument.LatheMachineSetup;

            if (AnnexLibraries.EspritAnnex.AddInUtilities.MemberExists(espritDocument, Main.latheMachineSetup, $"{nameof(Document)}.{nameof(Main.activeDocument.LatheMachineSetup)}")) {
                Main.setupProperties = Main.latheMachineSetup.CustomProperties;

                // Each check gates the next. If any check fails, no update runs, but the Main
                // fields already assigned above keep their new values.
                if (AnnexLibraries.EspritAnnex.AddInUtilities.MemberExists(espritDocument, Main.setupProperties, $"{nameof(Esprit.LatheMachineSetup)}.{nameof(Esprit.LatheMachineSetup.CustomProperties)}")) {
                    if (AnnexLibraries.EspritAnnex.AddInUtilities.MemberExists(espritDocument, Main.activeDocument.DocumentProperties, $"{nameof(Document)}.{nameof(Main.activeDocument.DocumentProperties)}")) {
                        if (AnnexLibraries.EspritAnnex.AddInUtilities.MemberExists(espritDocument, Main.activeDocument.Operations, $"{nameof(Document)}.{nameof(Main.activeDocument.Operations)}")) {
                            if (AnnexLibraries.EspritAnnex.AddInUtilities.MemberExists(espritDocument, Main.activeDocument.SelectionSets, $"{nameof(Document)}.{nameof(Main.activeDocument.SelectionSets)}")) {
                                // A null fileName skips the update entirely.
                                if (fileName is not null) {
                                    // The extension is compared case-insensitively. For example,
                                    // "Part.EST" gives ".EST" and matches, "part.esp" does not
                                    // match, and a name without an extension gives "" and does not
                                    // match.
                                    fileNameIsEst = StringComparer.OrdinalIgnoreCase.Equals(System.IO.Path.GetExtension(fileName), ".est");

                                    if (Main.IsNT1000WithTurretMountedSubSpindle()) {
                                        Main.UpdateNT1000WithTurretMountedSubSpindle(fileNameIsEst);
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        private void _ConnectionManager_AddInConnect(Application espritApplication) {
            // The ApplicationManager setter moves the BeforeCommandRun subscription onto this
            // application.
            ApplicationManager.espritApplication = espritApplication;
        }

        private void _ConnectionManager_AddInDisconnect() {
            // Assigning null unsubscribes BeforeCommandRun from the previous application.
            ApplicationManager.espritApplication = null;
        }

        private void _ConnectionManager_EspritApplicationShutdown() {
            // Each non-null cached wrapper has its reference count dropped to zero.
            // setupProperties is released before latheMachineSetup, its source, and
            // latheMachineSetup before activeDocument, the source of the setup.
            if (Main.SubSpindleMount is not null) {
                Marshal.FinalReleaseComObject(Main.SubSpindleMount);
            }
            if (Main.BWAxis is not null) {
                Marshal.FinalReleaseComObject(Main.BWAxis);
            }
            if (Main.AAxis is not null) {
                Marshal.FinalReleaseComObject(Main.AAxis);
            }
            if (Main.setupProperties is not null) {
                Marshal.FinalReleaseComObject(Main.setupProperties);
            }
            if (Main.latheMachineSetup is not null) {
                Marshal.FinalReleaseComObject(Main.latheMachineSetup);
            }
            if (Main.activeDocument is not null) {
                Marshal.FinalReleaseComObject(Main.activeDocument);
            }
        }
    }
}
