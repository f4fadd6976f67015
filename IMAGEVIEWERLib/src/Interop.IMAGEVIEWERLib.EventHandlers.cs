/*
 * Delegate types for the image viewer's event interface, which let managed code handle its left
 * and right clicks, zoom changes, tooltip requests, DoppioClick and drawing completion. Each
 * returns nothing and is hidden from COM, and warning 1591 (missing XML docs) is off for these
 * public types until the end.
 */
#pragma warning disable 1591

namespace IMAGEVIEWERLib {
    
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_LeftClickEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_RightClickEventHandler();

    /// <summary>
    /// Receives two corner bounds and a scale factor.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_ZoomChangedEventHandler(
                double xmin, double ymin, double xmax, double ymax, double ScaleFactor);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_TooltipNeededEventHandler(
                double x, double y);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_DoppioClickEventHandler(
                double x, double y);

    /// <summary>
    /// The alias marks the 32-bit hdc as an OLE handle.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DImageViewerEvents_DrawingFinishedEventHandler(
                [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_HANDLE")] int hdc, 
                int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize);
}

#pragma warning restore 1591
