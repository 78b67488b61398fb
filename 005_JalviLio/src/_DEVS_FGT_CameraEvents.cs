/*
 * Declares a dispatch-only COM event interface and one delegate type per event. The COM source
 * calls a connected sink's methods by dispatch ID, and .NET handlers written against the delegates
 * receive the same arguments. The GUID and dispatch IDs must stay unchanged, because the COM side
 * binds to those values, not to method names or declaration order.
 */
namespace JalviLio {
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// ComImport with InterfaceIsIDispatch means every call arrives through IDispatch::Invoke,
    /// where it is matched to a method by its DispId value, so changing a DispId stops that event
    /// from reaching its method.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("E150649F-D546-11D4-972B-000629431038")]
    public interface _DEVS_FGT_CameraEvents {
        
        /// <summary>
        /// -609 is the standard OLE dispatch ID for ready-state changes rather than a custom
        /// number, and this event carries no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-609)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ReadyStateChange();
        
        /// <summary>
        /// PreserveSig with InternalCall and a runtime code type leaves the body to the interop
        /// layer, which passes the single int argument through without HRESULT-to-exception
        /// translation.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void UpdateCaptureProgress(int PercentDone);
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ScanFinished(int lngSeconds);
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void DoorOpened();
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void EventsDo();
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AL_RemoveVialFromScanner(int lData);
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegates out of any type library exported from the assembly,
    /// so they serve only .NET subscribers. Each delegate's parameter list must match its interface
    /// method exactly.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler(
                int PercentDone);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_ScanFinishedEventHandler(
                int lngSeconds);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_DoorOpenedEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_EventsDoEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler();
    
    /// <summary>
    /// Mirrors the method with dispatch ID 6, forwarding its one int argument lData unchanged.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler(
                int lData);
}
