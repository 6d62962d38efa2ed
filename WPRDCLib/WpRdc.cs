namespace WPRDCLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Coclass interface: it carries the GUID of _DWpRdc, and creating it creates a WpRdcClass.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("C3D04494-FB2B-4AB1-A995-2D2107920B67")]
    [CoClassAttribute(typeof(WpRdcClass))]
    public interface WpRdc : _DWpRdc, _DWpRdcEvents_Event {
    }
}
