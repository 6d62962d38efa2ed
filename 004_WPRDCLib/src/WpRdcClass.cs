namespace WPRDCLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Coclass of the control. ComSourceInterfaces links the _DWpRdcEvents_Event events to the
    /// _DWpRdcEvents outgoing interface. The string lists the interfaces separated by nulls and
    /// ends in a double null.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("6974E566-D78D-4B77-92B5-7DD2320D6860")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComSourceInterfacesAttribute("WPRDCLib._DWpRdcEvents\0\0")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    public class WpRdcClass : _DWpRdc, WpRdc, _DWpRdcEvents_Event {
        
        /// <summary>
        /// PreserveSig: the int result of the COM call is returned as it is, not turned into an
        /// exception.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern int Connect();

        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        public virtual extern void Disconnect();

        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        public virtual extern void SetPassword([MarshalAsAttribute(UnmanagedType.BStr)] string pwd);

        /// <summary>
        /// Dispatch ID -552 is the standard ID for AboutBox.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(-552)]
        public virtual extern void AboutBox();
    }
}
