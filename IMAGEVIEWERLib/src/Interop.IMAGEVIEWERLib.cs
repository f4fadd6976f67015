/*
 * Turns off missing-XML-comment warning 1591 and declares the two types that link managed code to
 * the control at run time. _DImageViewer is the dispinterface whose DispIds the wrapper class
 * repeats. _DImageViewerEvents_SinkHelper is the object that listens on the control's outgoing
 * events. The control calls the sink through _DImageViewerEvents, and each sink method checks its
 * own delegate field and, if one is set, passes the arguments on unchanged, so values reach the
 * managed handlers by position rather than by name. The delegate fields and the connection cookie
 * are public fields, readable and writable by any code that holds the sink.
 */
#pragma warning disable 1591

namespace IMAGEVIEWERLib {
    
    
    /// <summary>
    /// FHidden hides this class from type-library browsers, and with no class interface COM reaches
    /// it only through _DImageViewerEvents; it is sealed, and only code inside this assembly can
    /// construct it.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DImageViewerEvents_SinkHelper : _DImageViewerEvents {
        
        /// <summary>
        /// Each delegate field holds the combined handlers for one event; null means no subscriber,
        /// and the matching method then does nothing.
        /// </summary>
        public _DImageViewerEvents_CoordinateChangedEventHandler m_CoordinateChangedDelegate;
        
        /// <summary>
        /// Invoked with the extent and the scale factor, in the order the control sends them.
        /// </summary>
        public _DImageViewerEvents_ZoomChangedEventHandler m_ZoomChangedDelegate;
        
        public _DImageViewerEvents_TooltipNeededEventHandler m_TooltipNeededDelegate;
        
        /// <summary>
        /// LeftClick and RightClick carry no arguments, so these delegates are invoked with none.
        /// </summary>
        public _DImageViewerEvents_LeftClickEventHandler m_LeftClickDelegate;
        
        public _DImageViewerEvents_RightClickEventHandler m_RightClickDelegate;
        
        /// <summary>
        /// Receives eight values in order: hdc as an int, w, h, then xmin, ymin, xmax, ymax and
        /// cellsize.
        /// </summary>
        public _DImageViewerEvents_DrawingFinishedEventHandler m_DrawingFinishedDelegate;
        
        /// <summary>
        /// This is the last of the seven delegate fields, one for each event DispId from 1 to 7.
        /// </summary>
        public _DImageViewerEvents_DoppioClickEventHandler m_DoppioClickDelegate;
        
        /// <summary>
        /// Connection cookie for this sink; the constructor sets it to 0, and it keeps that value
        /// until some caller stores another.
        /// </summary>
        public int m_dwCookie;
        
        // Thin wrapper for COM native API.
        public void CoordinateChanged(double a, double b) {
            // The null check means an event with no subscriber is dropped instead of throwing
            // NullReferenceException back into the control's call.
            if ((this.m_CoordinateChangedDelegate != null)) {
                // a and b are the x and y of the dispinterface method; a multicast delegate runs
                // its handlers in the order they were attached, and an exception from one stops
                // the rest.
                this.m_CoordinateChangedDelegate(a, b);
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void ZoomChanged(double a, double b, double c, double d, double e) {
            // a to e stand for xmin, ymin, xmax, ymax and ScaleFactor, so a handler must read its
            // parameters in this positional order.
            if ((this.m_ZoomChangedDelegate != null)) {
                this.m_ZoomChangedDelegate(a, b, c, d, e);
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void TooltipNeeded(double a, double b) {
            // a and b stand for the x and y of TooltipNeeded and are forwarded unchanged.
            if ((this.m_TooltipNeededDelegate != null)) {
                this.m_TooltipNeededDelegate(a, b);
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void LeftClick() {
            // No arguments cross for LeftClick, so the call only signals that the event happened.
            if ((this.m_LeftClickDelegate != null)) {
                this.m_LeftClickDelegate();
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void RightClick() {
            // RightClick follows the same pattern as LeftClick, with no arguments.
            if ((this.m_RightClickDelegate != null)) {
                this.m_RightClickDelegate();
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void DrawingFinished(int a, int b, int c, double d, double e, double f, double g, double h) {
            // a is hdc as an int, b and c are w and h, d to g are the world extent and h is
            // cellsize, matching the eight parameters of DrawingFinished by position.
            if ((this.m_DrawingFinishedDelegate != null)) {
                this.m_DrawingFinishedDelegate(a, b, c, d, e, f, g, h);
                return;
            }
        }
        
        // Thin wrapper for COM native API.
        public void DoppioClick(double a, double b) {
            // The x, y pair of DoppioClick arrives as a and b.
            if ((this.m_DoppioClickDelegate != null)) {
                this.m_DoppioClickDelegate(a, b);
                return;
            }
        }
        
        /// <summary>
        /// The constructor starts the sink empty, with no handlers and a cookie of 0.
        /// </summary>
        internal _DImageViewerEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_CoordinateChangedDelegate = null;
            this.m_ZoomChangedDelegate = null;
            this.m_TooltipNeededDelegate = null;
            this.m_LeftClickDelegate = null;
            this.m_RightClickDelegate = null;
            this.m_DrawingFinishedDelegate = null;
            this.m_DoppioClickDelegate = null;
        }
    }

    /// <summary>
    /// Dispatch-only interface (InterfaceType 2), with TypeLibType 4112 combining the dispatchable
    /// and hidden flags; it shares its GUID with ImageViewer, which derives from it, and
    /// ImageViewerClass implements it with the same DispIds.
    /// </summary>
    [
        System.Runtime.InteropServices.ComImportAttribute(),
        System.Runtime.InteropServices.GuidAttribute("F707962C-6F3D-472D-8843-6ADA5A8F170A"), 
        System.Runtime.InteropServices.InterfaceTypeAttribute((short)2), 
        System.Runtime.InteropServices.TypeLibTypeAttribute((short)4112)
    ]
    public interface _DImageViewer {
        
        /// <summary>
        /// Scale is read and written as a double through DispId 1.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        double Scale { get; set; }
        
        /// <summary>
        /// DispIds 2 and 3 carry the tooltip settings, a bool and an int, next to the TooltipAdd
        /// method and the TooltipNeeded event.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        bool TooltipEnabled { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        int TooltipDelay { get; set; }
        
        /// <summary>
        /// ImageWidth and ImageHeight use DispIds 4 and 5; the methods that follow continue from 6
        /// up to 21, except AboutBox, which uses -552.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        int ImageWidth { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int ImageHeight { get; set; }
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        bool ImageLoad([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ImageFilePath);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void ImageUnload();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void ZoomAll();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void ZoomPrevious();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void ZoomNext();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        bool ZoomNextIsAvailable();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        bool ZoomPreviousIsAvailable();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void SetInteractMode(IMAGEVIEWERLib.InteractModeValue Mode);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        void ZoomRect(double xmin, double ymin, double xmax, double ymax);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void TooltipAdd([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Value);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void ZoomIn();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void ZoomOut();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        int GetInteractMode();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(19)][return : System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object GetIDispatch();
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        void ConvertWorld2Device(double x, double y, ref int dx, ref int dy);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        void ConvertDevice2World(int dx, int dy, ref double x, ref double y);
        
        // Thin wrapper for COM native API.
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        void AboutBox();
    }
}
