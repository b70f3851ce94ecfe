using System;
namespace McSimViewXForESPRITLib
{
    internal sealed partial class _DMcSimViewXForESPRITEvents_EventProvider : global::McSimViewXForESPRITLib._DMcSimViewXForESPRITEvents_Event, System.IDisposable
    {
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pICP = null;
            // Guid(byte[]) needs exactly 16 bytes.
            System.Guid g_IID_DMcSimViewXForESPRITEvents = new System.Guid(new byte[] {
            0xa9,
            0x36,
            0xf8,
            0x29,
            0x82,
            0x83,
            0xca,
            0x4b,
            0x88,
            0xac,
            0xd6,
            0xf6,
            0x52,
            0xd9,
            0xca,
            0x8b});
            // A failed lookup comes back as an HRESULT, which interop raises as an exception, so
            // Init stops before the sink list is created.
            m_ConnectionPointContainer.FindConnectionPoint(ref g_IID_DMcSimViewXForESPRITEvents, out pICP);
            m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)pICP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public _DMcSimViewXForESPRITEvents_EventProvider(object pUnkContainer)
        {
            // Throws InvalidCastException if the object lacks IConnectionPointContainer. The
            // connection point is looked up later, in Init, not here.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pUnkContainer;
        }

        partial void ReleaseConnectionPoint();

        public void Dispose()
        {
            ReleaseConnectionPoint();
            System.GC.SuppressFinalize(this);
        }
    }
}
