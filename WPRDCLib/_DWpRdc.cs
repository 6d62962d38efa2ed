/*
 * Declares the control's dispatch-only interface. Callers reach each member through IDispatch,
 * which selects it by its DispId, so the ids here, and not the member names, decide which control
 * member runs. WpRdcClass implements this interface with the same ids, and FHidden keeps the
 * interface out of type-library browsers.
 */
namespace WPRDCLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImportAttribute()]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    [GuidAttribute("C3D04494-FB2B-4AB1-A995-2D2107920B67")]
    public interface _DWpRdc {
        
        [DispIdAttribute(1)]
        string Host { get; set; }
        
        [DispIdAttribute(2)]
        int Port { get; set; }
        
        [DispIdAttribute(3)]
        bool IsRepeater { get; set; }
        
        [DispIdAttribute(4)]
        int RepeaterId { get; set; }
        
        /// <summary>
        /// Connect returns the control's own int result, not an HRESULT.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        int Connect();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        void Disconnect();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        void SetPassword([MarshalAsAttribute(UnmanagedType.BStr)] string pwd);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(-552)]
        void AboutBox();
    }
}
