/*
 * Keeps the host ESPRIT Application in a static property whose setter removes the BeforeCommandRun
 * handler from the previous instance before adding it to the new one. Before each command the host
 * runs, the handler calls Main.UpdateOperationProperties while Main.UpdateIncomplete is set.
 */
using Esprit;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;

namespace CallaNia.EspritZaldaNoAddIns.NT1000FileVersionUpdater {
    [StandardModule]
    internal sealed class ApplicationManager {
        [AccessedThroughProperty("espritApplication")]
        private static Application _espritApplication;
        internal static Application espritApplication { get => _espritApplication;
            // Moves the BeforeCommandRun handler from the old application to the new one.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (_espritApplication != null) {
                    _espritApplication.BeforeCommandRun -= Application_BeforeCommandRun;
                }
                _espritApplication = value;
                if (_espritApplication != null) {
                    _espritApplication.BeforeCommandRun += Application_BeforeCommandRun;
                }
            }
        }

        private static void Application_BeforeCommandRun(int nCmdId, int nAuxId, ref bool bOverride) {

            // bOverride is never assigned, so the host command still runs; the update happens only
            // on commands issued while the flag stays set.
            if (Main.UpdateIncomplete) {
                Main.UpdateOperationProperties();
            }
        }
    }
}
