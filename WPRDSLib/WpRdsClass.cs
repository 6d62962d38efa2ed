/*
 * Exposes a COM-creatable control to managed code. Every property, method and event is extern, so
 * the runtime's COM interop layer carries each call to the native object and matches it by the
 * DispId the member carries. The properties and methods mirror the _DWpRds dispatch interface. The
 * events are the managed face of the _DWpRdsEvents source interface named in ComSourceInterfaces,
 * whose notifications reach handlers through the event provider and its sink helpers.
 */
namespace WPRDSLib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// The Guid identifies the native class the runtime creates for new WpRdsClass().
    /// ClassInterface None means no extra class interface is generated, so COM callers reach the
    /// object only through the interfaces it lists.
    /// </summary>
    [ComImport, Guid("E79456A5-89E4-4E18-8346-403BAEB5C6D4")]
    [
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here."), 
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here."),
        ClassInterface(ClassInterfaceType.None),
        TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl),
        ComSourceInterfaces("WPRDSLib._DWpRdsEvents\0\0")]
    public class WpRdsClass : _DWpRds, WpRds, _DWpRdsEvents_Event
    {   
        /// <summary>
        /// The DispIds on these members must equal the ones in _DWpRds, because the native object
        /// is invoked by id and not by name.
        /// </summary>
        [DispId(1)]
        public virtual extern string LocalIP { get; set; }
        [DispId(2)]
        public virtual extern int ListenPort { get; set; }
        /// <summary>
        /// This DispId is the fixed negative one the dispatch interface also uses, outside the 1 to
        /// 6 run of the other members.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        public virtual extern void AboutBox();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern int Start();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Stop();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void SetPassword([MarshalAs(UnmanagedType.BStr)] string pwd);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void ConnectRepeater([MarshalAs(UnmanagedType.BStr)] string ip, int port, int id);

        /// <summary>
        /// These seven events line up one to one with the methods of _DWpRdsEvents, and each takes
        /// the delegate type of the same name.
        /// </summary>
        public virtual extern event _DWpRdsEvents_OnErrorEventHandler OnError;
        public virtual extern event _DWpRdsEvents_OnStopEventHandler OnStop;
        public virtual extern event _DWpRdsEvents_OnClientConnectEventHandler OnClientConnect;
        public virtual extern event _DWpRdsEvents_OnClientDisconnectEventHandler OnClientDisconnect;
        public virtual extern event _DWpRdsEvents_OnStartEventHandler OnStart;
        public virtual extern event _DWpRdsEvents_OnListenEventHandler OnListen;
        public virtual extern event _DWpRdsEvents_OnConnectRepeaterEventHandler OnConnectRepeater;
    }    
}
