/*
 * Declares the outgoing dispatch interface through which the native object reports back, with
 * seven notifications for errors, start, stop, listening, client connect, client disconnect and
 * repeater connection. The native side calls these by DispId on whatever sink was advised.
 * _DWpRdsEvents_SinkHelper is the managed implementation that forwards each call to a delegate.
 */
namespace WPRDSLib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The event provider passes this Guid, read through typeof(_DWpRdsEvents).GUID, to
    /// FindConnectionPoint, so it must match the native source interface.
    /// </summary>
    [ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("85F61DFD-979D-47B7-AAEC-BB5087C55A5F")]
    [
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here."), 
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here."),
    ]
    public interface _DWpRdsEvents
    {
        /// <summary>
        /// Declaration order differs from DispId order: this method is 7 and OnError is 1. Binding
        /// follows the ids, so reordering members is harmless, but renumbering breaks delivery.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void OnConnectRepeater(int id);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnError(int errorCode, [MarshalAs(UnmanagedType.BStr)] string errorMessage);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void OnStart();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnStop();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnClientConnect(int fd, [MarshalAs(UnmanagedType.BStr)] string address);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnClientDisconnect(int fd, [MarshalAs(UnmanagedType.BStr)] string address);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void OnListen();
    }
}
