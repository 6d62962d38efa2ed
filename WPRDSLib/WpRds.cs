namespace WPRDSLib
{
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface: `new WpRds()` creates a WpRdsClass, which gives the dispatch interface
    /// and the events together.
    /// </summary>
    [ComImport, Guid("4581C416-3529-487B-AFFF-8BA6DCBD3614"), CoClass(typeof(WpRdsClass))]
    [
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1649:FileHeaderFileNameDocumentationMustMatchTypeName", Justification = "Reviewed. Suppression is OK here."), 
        SuppressMessage("Microsoft.StyleCop.CSharp.DocumentationRules", "SA1633:FileMustHaveHeader", Justification = "Reviewed. Suppression is OK here."),
    ]
    public interface WpRds : _DWpRds, _DWpRdsEvents_Event
    {
    }
}
