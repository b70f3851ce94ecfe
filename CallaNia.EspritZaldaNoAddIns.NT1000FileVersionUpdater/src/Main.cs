using CallaNia.AnnexLibraries.EspritAnnex;
using Esprit;
using System.Diagnostics;

namespace CallaNia.EspritZaldaNoAddIns.NT1000FileVersionUpdater {
    /// <summary>
    /// The add-in's work: brings a document of an NT1000 with a turret-mounted sub-spindle up to
    /// the current file version. Older files label the sub-spindle's travel axis on its turret "B";
    /// the current version labels it "W" (beside the sub-spindle's "A" axis). The setup's custom
    /// properties and each operation's technology carry the file version they were updated to.
    /// </summary>
    internal static class Main {

        /// <summary>
        /// The custom property (Int32) of the machine setup and of each operation's technology that
        /// holds the file version.
        /// </summary>
        internal const string FileVersionPropertyName = "NT1000.FileVersion";

        /// <summary>
        /// The current file version.
        /// </summary>
        internal const int FileVersion = 2;

        internal static Document activeDocument;

        internal static LatheMachineSetup latheMachineSetup;

        internal static EspritProperties.CustomProperties setupProperties;

        /// <summary>
        /// The turret the sub-spindle is mounted on.
        /// </summary>
        internal static Turret SubSpindleMount;

        /// <summary>
        /// The sub-spindle's travel axis on its turret: "B" in older files, "W" once updated.
        /// </summary>
        internal static CustomMachineAxis BWAxis;

        internal static CustomMachineAxis AAxis;

        /// <summary>
        /// True while the operations still wait for their update.
        /// </summary>
        internal static bool UpdateIncomplete;

        /// <summary>
        /// True when the machine setup is an NT1000 (series "NT" in custom string 1, model "1000" in
        /// custom string 2) with a turret-mounted spindle; SubSpindleMount is then its turret.
        /// </summary>
        internal static bool IsNT1000WithTurretMountedSubSpindle () {
            SubSpindleMount = null;
            if (latheMachineSetup.CustomSettingStr1 != "NT" || latheMachineSetup.CustomSettingStr2 != "1000") {
                return false;
            }
            int spindleId = 0;
            return MachineSetupUtilities.HasTurretMountedSpindle(latheMachineSetup.Spindles, ref spindleId, ref SubSpindleMount) && SubSpindleMount != null;
        }

        /// <summary>
        /// Updates a file below the current version: the sub-spindle's "B" axis becomes "W" and the
        /// setup gets the file version. The operations follow at once, or for a template (.est) when
        /// the next command runs. A file at the current version, or a turret without the B/W and A
        /// axes, is left as it is.
        /// </summary>
        internal static void UpdateNT1000WithTurretMountedSubSpindle (bool isEst) {
            int fileVersion = 0;
            EspritProperties.CustomProperty fileVersionProperty = null;
            if (CustomPropertyUtilities.HasCustomInt32(setupProperties, FileVersionPropertyName, ref fileVersion, ref fileVersionProperty) && fileVersion >= FileVersion) {
                return;
            }
            Esprit.CustomMachineAxes axes = SubSpindleMount.CustomTurretDefinition.CustomMachineAxes;
            if (!MachineSetupUtilities.TryGetAxis(axes, "B", ref BWAxis) && !MachineSetupUtilities.TryGetAxis(axes, "W", ref BWAxis)) {
                OutputWindowUtilities.WriteTrace(activeDocument.Application, TraceLevel.Error, "The sub-spindle's turret has no B or W axis; the file is not updated.");
                return;
            }
            if (!MachineSetupUtilities.TryGetAxis(axes, "A", ref AAxis)) {
                OutputWindowUtilities.WriteTrace(activeDocument.Application, TraceLevel.Error, "The sub-spindle's turret has no A axis; the file is not updated.");
                return;
            }
            BWAxis.Label = "W";
            CustomPropertyUtilities.AddCustomInt32(setupProperties, FileVersionPropertyName, FileVersion);
            UpdateIncomplete = true;
            if (!isEst) {
                UpdateOperationProperties();
            }
            OutputWindowUtilities.WriteTrace(activeDocument.Application, TraceLevel.Warning, "NT1000 with turret-mounted sub-spindle: updated to file version " + FileVersion + ".");
        }

        /// <summary>
        /// Gives each operation's technology the file version and clears UpdateIncomplete.
        /// </summary>
        internal static void UpdateOperationProperties () {
            foreach (Operation operation in activeDocument.Operations) {
                CustomPropertyUtilities.AddCustomInt32(operation.Technology.CustomProperties, FileVersionPropertyName, FileVersion);
            }
            UpdateIncomplete = false;
        }
    }
}
