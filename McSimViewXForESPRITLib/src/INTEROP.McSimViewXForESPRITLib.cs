/*
 * Declares the managed side of a registered COM view control so .NET code can create it and call
 * it. McSimViewXForESPRITClass is the creatable class. The runtime routes its nineteen extern
 * methods, and the matching members of _DMcSimViewXForESPRIT, to the COM object by dispatch id.
 * McSimViewXForESPRIT joins the dispatch interface and the event side into the type callers name.
 * For events, _DMcSimViewXForESPRITEvents_EventProvider takes the control as an
 * IConnectionPointContainer in its constructor, finds the connection point and creates its sink
 * list in Init, and hands cleanup to ReleaseConnectionPoint in Dispose.
 */
using System;
namespace McSimViewXForESPRITLib {
    /// <summary>
    /// Sink object for the control's events. _DMcSimViewXForESPRITEvents declares no members, so
    /// this class has no handler methods and carries only the cookie of one advise connection.
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so COM sees
    /// only the events interface.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _DMcSimViewXForESPRITEvents_SinkHelper : _DMcSimViewXForESPRITEvents {
        /// <summary>
        /// Connection-point cookie for this sink. Zero means the sink is not advised to any source,
        /// which is why the constructor resets it.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// The constructor is internal, so only this assembly can create sinks. Other code only
        /// sees the type through the event interface.
        /// </summary>
        internal _DMcSimViewXForESPRITEvents_SinkHelper() {
            this.m_dwCookie = 0;
        }
    }
    /// <summary>
    /// ComImport means the object is created and run by the registered COM server. The managed type
    /// only describes its members, which is why every method is extern.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfaces("McSimViewXForESPRITLib._DMcSimViewXForESPRITEvents\0\0")]
    [System.Runtime.InteropServices.Guid("383AD4EC-BF80-4205-B818-5E32A7E76E0C")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    public class McSimViewXForESPRITClass : _DMcSimViewXForESPRIT, McSimViewXForESPRIT, _DMcSimViewXForESPRITEvents_Event {
        
        /// <summary>
        /// InternalCall with no body means the runtime supplies the call and sends it to the COM
        /// object. PreserveSig with a void return drops the returned HRESULT, so a failing call
        /// raises no exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void SetDisplayModelNode([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pDisplayModelNode);

        /// <summary>
        /// Takes no argument and gives no result. With the HRESULT dropped, a caller learns nothing
        /// back from this call; its whole effect stays inside the control.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void RenderView();

        /// <summary>
        /// All three parameters are ref, so the control gets the address of each caller variable
        /// and the caller reads the results from them after the call. Each ref double is the
        /// address of a single double; this declaration does not fix how many doubles the control
        /// reads or writes there.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void GetModelViewMatrix(ref double pdRMat, ref double pdTMat, ref double pdDist);

        /// <summary>
        /// Differs from GetModelViewMatrix in one place: dDist is passed by value, so the control
        /// cannot change the caller's distance, while pdRMat and pdTMat still go by address.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void SetModelViewMatrix(ref double pdRMat, ref double pdTMat, double dDist);

        /// <summary>
        /// sViewType is a 16-bit short, so a value held in an int needs a cast at the call site.
        /// The values the control accepts are not named here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern void SetStandardView(short sViewType);

        /// <summary>
        /// lScene goes by reference: the caller's current value goes in, and the control can
        /// overwrite it with the value the caller reads afterwards.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern void GetScene(ref int lScene);

        /// <summary>
        /// The name is marshaled as a BSTR for the call; a null string arrives as a null BSTR
        /// rather than an empty one.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern void ViewSTLFile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pSTLFileName);

        /// <summary>
        /// A bool in a dispatch interface is marshaled as VARIANT_BOOL, so true reaches the control
        /// as -1 and false as 0.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern void SetCSYSDisplayFlag(bool bFlag);

        /// <summary>
        /// lColorRef goes through as a plain 32-bit int with no conversion.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        public virtual extern void SetBackgroundColor(int lColorRef);

        /// <summary>
        /// Same bool marshaling as SetCSYSDisplayFlag.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual extern void EnablePicking(bool bFlag);

        /// <summary>
        /// A caller holding several coordinates in an array can hand over only their start, as ref
        /// arr[0]; whether the control reads past that one double depends on its native signature.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        public virtual extern void SetViewPoint(ref double pPt);

        /// <summary>
        /// Both values go by value in one call, so the control cannot change either in the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(12)]
        public virtual extern void SetViewOrientation(short sOrientation, double dBedAngle);

        /// <summary>
        /// Another short code. As with SetStandardView, the control defines the accepted values,
        /// not this declaration.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        public virtual extern void SetViewProjectionType(short sPrjType);

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(14)]
        public virtual extern void RealizeOSGRenderSurface();

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(15)]
        public virtual extern void SetMachineNumber(int lMachineNumber);

        /// <summary>
        /// Both arguments are VARIANTs passed by address. Despite the b prefix, any boxed value
        /// gets through; a boxed bool becomes a VT_BOOL VARIANT. The control may store a value of
        /// another type into either object, so read them back rather than assume they keep their
        /// type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(16)]
        public virtual extern void SetDrawingFlag(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] 
            ref object bDrawing, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] 
            ref object bDisableDraw);

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(17)]
        public virtual extern void InitDrawingFlag();

        /// <summary>
        /// Unlike the bool methods, the flag is a plain int passed unchanged, so 1, -1 and any
        /// other nonzero value all reach the control as given.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(18)]
        public virtual extern void SetViewFrustumSideCulling(int bFlag);

        /// <summary>
        /// Same int flag convention as SetViewFrustumSideCulling.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(19)]
        public virtual extern void EnableEspritAxesColor(int bFlag);
    }
    /// <summary>
    /// Calls through this interface are late-bound via IDispatch. Dispatch ids decide the target,
    /// not the order of members, but the ids must stay the same as on the class.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.Guid("93AF9A1F-C127-497B-91B6-2472CD0326E5")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DMcSimViewXForESPRIT {
        
        /// <summary>
        /// Sent through IDispatch::Invoke with DispId 1. The ref object travels as a by-reference
        /// VARIANT, so a value the control stores replaces the caller's object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        void SetDisplayModelNode([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pDisplayModelNode);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        void RenderView();
        
        /// <summary>
        /// Each ref double travels as a by-reference VARIANT, which is how written values reach the
        /// caller's variables.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        void GetModelViewMatrix(ref double pdRMat, ref double pdTMat, ref double pdDist);
        
        /// <summary>
        /// The first two arguments go by reference; dDist goes as a by-value double.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        void SetModelViewMatrix(ref double pdRMat, ref double pdTMat, double dDist);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        void SetStandardView(short sViewType);
        
        /// <summary>
        /// lScene is both the input and the slot for the result.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        void GetScene(ref int lScene);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        void ViewSTLFile([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string pSTLFileName);
        
        /// <summary>
        /// true and false become VARIANT_BOOL -1 and 0, as on the class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        void SetCSYSDisplayFlag(bool bFlag);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        void SetBackgroundColor(int lColorRef);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        void EnablePicking(bool bFlag);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(11)]
        void SetViewPoint(ref double pPt);
        
        /// <summary>
        /// Arguments are matched by position, so their order here must match the control's: short
        /// first, then double.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(12)]
        void SetViewOrientation(short sOrientation, double dBedAngle);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(13)]
        void SetViewProjectionType(short sPrjType);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(14)]
        void RealizeOSGRenderSurface();
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(15)]
        void SetMachineNumber(int lMachineNumber);
        
        /// <summary>
        /// Either object may come back holding a different value or VARIANT type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(16)]
        void SetDrawingFlag(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] 
            ref object bDrawing, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] 
            ref object bDisableDraw);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(17)]
        void InitDrawingFlag();
        
        /// <summary>
        /// The int is not converted to VARIANT_BOOL, unlike DispIds 8 and 10.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(18)]
        void SetViewFrustumSideCulling(int bFlag);
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(19)]
        void EnableEspritAxesColor(int bFlag);
    }
    /// <summary>
    /// The control's source interface. The provider looks up its connection point by this IID in
    /// Init. The control declares no events on it, so it has no members.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.Guid("29F836A9-8382-4BCA-88AC-D6F652D9CA8B")]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DMcSimViewXForESPRITEvents {
    }
    /// <summary>
    /// The coclass interface: the default interface plus the events, created as McSimViewXForESPRITClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("93AF9A1F-C127-497B-91B6-2472CD0326E5")]
    [System.Runtime.InteropServices.CoClass(typeof(McSimViewXForESPRITClass))]
    public interface McSimViewXForESPRIT : _DMcSimViewXForESPRIT, _DMcSimViewXForESPRITEvents_Event {
    }
    /// <summary>
    /// The managed event side of the source interface; _DMcSimViewXForESPRITEvents_EventProvider implements it.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterface(typeof(_DMcSimViewXForESPRITEvents), typeof(_DMcSimViewXForESPRITEvents_EventProvider))]
    [System.Runtime.InteropServices.ComVisible(false)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public interface _DMcSimViewXForESPRITEvents_Event {
    }
    internal sealed partial class _DMcSimViewXForESPRITEvents_EventProvider : global::McSimViewXForESPRITLib._DMcSimViewXForESPRITEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Set once by the constructor and read by Init to find the events connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until Init creates it. ArrayList holds items as object, so each needs a cast back
        /// to _DMcSimViewXForESPRITEvents_SinkHelper.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until Init stores the lookup result here.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Depends on m_ConnectionPointContainer from the constructor. Running it again replaces
        /// the sink list with a new empty one and drops the references to sinks already in it.
        /// </summary>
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
            // pICP already has type IConnectionPoint, so this cast cannot fail; it only copies the
            // reference into the field.
            m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)pICP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// A null pUnkContainer casts to null without an exception. The failure then shows only
        /// when Init calls FindConnectionPoint on the null field, as a NullReferenceException.
        /// </summary>
        public _DMcSimViewXForESPRITEvents_EventProvider(object pUnkContainer)
        {
            // Throws InvalidCastException if the object lacks IConnectionPointContainer. The
            // connection point is looked up later, in Init, not here.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pUnkContainer;
        }

        /// <summary>
        /// A partial void with no implementing part is removed at compile time, together with the
        /// call in Dispose, so cleanup here is whatever a matching implementation in the partial
        /// class does.
        /// </summary>
        partial void ReleaseConnectionPoint();

        public void Dispose()
        {
            // Runs before SuppressFinalize; if ReleaseConnectionPoint throws, SuppressFinalize is
            // not reached. Dispose itself clears none of the three fields.
            ReleaseConnectionPoint();
            System.GC.SuppressFinalize(this);
        }
    }
}
