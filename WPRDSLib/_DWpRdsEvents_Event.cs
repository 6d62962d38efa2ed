namespace WPRDSLib
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The .NET events of the coclass. ComEventInterface hands each add and remove on a WpRdsClass
    /// to a _DWpRdsEvents_EventProvider, which advises a sink on the control's connection point.
    /// </summary>
    [ComEventInterface(typeof(_DWpRdsEvents), typeof(_DWpRdsEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    [
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here."), 
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here."),
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here."),
    ]
    public interface _DWpRdsEvents_Event
    {
        event _DWpRdsEvents_OnErrorEventHandler OnError;
        event _DWpRdsEvents_OnStopEventHandler OnStop;
        event _DWpRdsEvents_OnClientConnectEventHandler OnClientConnect;
        event _DWpRdsEvents_OnClientDisconnectEventHandler OnClientDisconnect;
        event _DWpRdsEvents_OnStartEventHandler OnStart;
        event _DWpRdsEvents_OnListenEventHandler OnListen;
        event _DWpRdsEvents_OnConnectRepeaterEventHandler OnConnectRepeater;
    }
}
