/*
 * Managed signature for the error notification, matching _DWpRdsEvents.OnError: an integer
 * errorCode and a BSTR-marshalled errorMessage, both passed on unchanged by the sink helper.
 */
namespace WPRDSLib
{
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComVisible false keeps this delegate out of COM's view, since only managed handlers use it.
    /// </summary>
    [ComVisible(false)]
    [SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here.")]
    [SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1601:PartialElementsMustBeDocumented", Justification = "Reviewed. Suppression is OK here.")]
    [SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "Reviewed. Suppression is OK here.")]
    [SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here.")]
    public delegate void _DWpRdsEvents_OnErrorEventHandler( int errorCode , [MarshalAs( UnmanagedType.BStr )] string errorMessage );
}
