/*
 * Declares the dispatch interface the control exposes: two settable properties and five methods,
 * each reached through IDispatch by its DispId. Member order here does not matter, but every id
 * must match the native type library and WpRdsClass.
 */
namespace WPRDSLib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// InterfaceIsIDispatch makes calls late-bound through Invoke, and FHidden marks the interface
    /// as one not shown to users. The Guid must match the interface the native object answers for.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("4581C416-3529-487B-AFFF-8BA6DCBD3614")]
    [
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here."), 
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here."),
    ]
    public interface _DWpRds
    {
        [DispId(1)]
        string LocalIP { get; set; }
        [DispId(2)]
        int ListenPort { get; set; }
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        int Start();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void Stop();
        /// <summary>
        /// The password and the repeater address cross as BSTR strings, while the port and id pass
        /// as plain 32-bit integers.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void SetPassword([MarshalAs(UnmanagedType.BStr)] string pwd);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void ConnectRepeater([MarshalAs(UnmanagedType.BStr)] string ip, int port, int id);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        void AboutBox();
    }
}
