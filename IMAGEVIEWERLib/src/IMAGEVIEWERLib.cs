/*
 * Declares the managed view of a COM image-viewer control that is reached through IDispatch. It
 * covers the class ImageViewerClass, whose extern members the runtime sends on to the COM object
 * by DispId, and the ImageViewer interface, which lets `new ImageViewer()` create that class. It
 * also covers the outgoing event dispinterface the control calls back through, and the managed
 * event interface that lists the matching .NET events. A caller loads an image with ImageLoad,
 * then drives the view with the zoom methods, SetInteractMode and the coordinate converters, and
 * hears back through events such as CoordinateChanged and ZoomChanged. Dispatch calls are matched
 * by number, not by name, so the DispIds here must stay equal to those on _DImageViewer.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMAGEVIEWERLib
{
    /// <summary>
    /// ComVisible(false) keeps this handler type on the managed side only; its (x, y) parameters
    /// mirror CoordinateChanged on the event dispinterface, and the sink helper stores and invokes
    /// a delegate of this type when that event arrives.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DImageViewerEvents_CoordinateChangedEventHandler(double x, double y);

    /// <summary>
    /// SetInteractMode takes these values; the first four names take 0 to 3 in order, and each
    /// imvwIMODE_ name is an alias that holds the same number.
    /// </summary>
    public enum InteractModeValue
    {
        ZOOM_INOUT,
        ZOOM_RECT,
        ZOOM_PANNING,
        ZOOM_DINAMIC,
        /// <summary>
        /// The aliases add no new values: imvwIMODE_PANABLE equals ZOOM_PANNING, which is 2, so
        /// casting an int 2 from GetInteractMode gives that single value, and ToString may print
        /// either name.
        /// </summary>
        imvwIMODE_ZOOM_INOUT = ZOOM_INOUT,
        imvwIMODE_ZOOM_WINDOW = ZOOM_RECT,
        imvwIMODE_PANABLE = ZOOM_PANNING,
        imvwIMODE_ZOOMABLE = ZOOM_DINAMIC
    }

    /// <summary>
    /// Outgoing dispinterface that the control calls on its listeners; InterfaceType 2 makes it
    /// IDispatch-only and TypeLibType 4096 is the dispatchable flag, so each event is found by its
    /// DispId, 1 to 7.
    /// </summary>
    [ComImport]
    [TypeLibType((short) 4096)]
    [InterfaceType((short) 2)]
    [Guid("45A0F45F-8A31-4D7A-9462-E477347651B1")]
    public interface _DImageViewerEvents
    {
        /// <summary>
        /// Carries a world coordinate pair, which the sink helper passes unchanged to the managed
        /// handler.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void CoordinateChanged(double x, double y);
        /// <summary>
        /// Reports the visible extent as xmin, ymin, xmax, ymax, followed by the scale factor.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ZoomChanged(double xmin, double ymin, double xmax, double ymax, double ScaleFactor);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void TooltipNeeded(double x, double y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void LeftClick();
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void RightClick();
        /// <summary>
        /// hdc crosses as a 32-bit int through the stdole.OLE_HANDLE alias; w and h come next, then
        /// the world extent and cellsize.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DrawingFinished([ComAliasName("stdole.OLE_HANDLE")] int hdc, int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void DoppioClick(double x, double y);
    }

    /// <summary>
    /// ComImport with ClassInterfaceType.None means no managed body runs here and every extern
    /// member is dispatched to the COM object. TypeLibType 34 combines the creatable and control
    /// flags. ComSourceInterfaces names _DImageViewerEvents, in a list that ends with two nulls, as
    /// the source of its events.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 34)]
    [ComSourceInterfaces("IMAGEVIEWERLib._DImageViewerEvents\0\0")]
    [Guid("37A4644C-E1DC-49BE-BAAB-D24317F48DF1")]
    public class ImageViewerClass : _DImageViewer, ImageViewer, _DImageViewerEvents_Event
    {

        #region Implementation of ImageViewer

        /// <summary>
        /// DispIds on these members repeat those of _DImageViewer one for one; a mismatch would
        /// send the call to a different member of the control.
        /// </summary>
        [DispId(1)]
        public virtual extern double Scale { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)]
        public virtual extern bool TooltipEnabled { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)]
        public virtual extern int TooltipDelay { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// ImageWidth and ImageHeight are declared settable as well as readable.
        /// </summary>
        [DispId(4)]
        public virtual extern int ImageWidth { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(5)]
        public virtual extern int ImageHeight { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// These extern events implement _DImageViewerEvents_Event, one for each dispinterface
        /// event of the same name.
        /// </summary>
        public virtual extern event _DImageViewerEvents_CoordinateChangedEventHandler CoordinateChanged;
        public virtual extern event _DImageViewerEvents_ZoomChangedEventHandler ZoomChanged;
        public virtual extern event _DImageViewerEvents_TooltipNeededEventHandler TooltipNeeded;
        public virtual extern event _DImageViewerEvents_LeftClickEventHandler LeftClick;
        public virtual extern event _DImageViewerEvents_RightClickEventHandler RightClick;
        public virtual extern event _DImageViewerEvents_DrawingFinishedEventHandler DrawingFinished;
        public virtual extern event _DImageViewerEvents_DoppioClickEventHandler DoppioClick;

        /// <summary>
        /// The path is marshalled as a BSTR, the string type that IDispatch calls use.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool ImageLoad([MarshalAs(UnmanagedType.BStr)] string ImageFilePath);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void ImageUnload();
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomAll();
        /// <summary>
        /// ZoomPrevious and ZoomNext pair with ZoomPreviousIsAvailable and ZoomNextIsAvailable,
        /// which a caller can query before stepping.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomPrevious();
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomNext();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern bool ZoomNextIsAvailable();
        [DispId(12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool ZoomPreviousIsAvailable();
        /// <summary>
        /// This takes the enum, but GetInteractMode hands the mode back as a plain int, so reading
        /// it back needs a cast to InteractModeValue.
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetInteractMode(InteractModeValue Mode);
        /// <summary>
        /// The rectangle is given in the same xmin, ymin, xmax, ymax order that ZoomChanged
        /// reports.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern void ZoomRect(double xmin, double ymin, double xmax, double ymax);
        [DispId(15)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void TooltipAdd([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Value);
        /// <summary>
        /// The hex values 0x10 to 0x15 are 16 to 21 in decimal, the same DispIds that _DImageViewer
        /// writes in decimal.
        /// </summary>
        [DispId(0x10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomIn();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x11)]
        public virtual extern void ZoomOut();
        [DispId(0x12)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetInteractMode();
        /// <summary>
        /// The object comes back marshalled as an IDispatch pointer and surfaces as object.
        /// </summary>
        [DispId(0x13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object GetIDispatch();
        /// <summary>
        /// x and y are world coordinates; dx and dy are passed by reference so the control can
        /// write the device values into them. ConvertDevice2World goes the other way, with the
        /// types swapped.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern void ConvertWorld2Device(double x, double y, ref int dx, ref int dy);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x15)]
        public virtual extern void ConvertDevice2World(int dx, int dy, ref double x, ref double y);
        /// <summary>
        /// -552 is the standard DISPID_ABOUTBOX number reserved for a control's About dialog.
        /// </summary>
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();

        #endregion Implementation of ImageViewer
    }

    /// <summary>
    /// The coclass interface: New on it creates ImageViewerClass.
    /// </summary>
    [ComImport]
    [Guid("F707962C-6F3D-472D-8843-6ADA5A8F170A")]
    [CoClass(typeof(ImageViewerClass))]
    public interface ImageViewer : _DImageViewer, _DImageViewerEvents_Event
    {
    }

    [TypeLibType((short) 0x1000)]
    [InterfaceType((short) 2)]
    [Guid("45A0F45F-8A31-4D7A-9462-E477347651B1")]
    public interface _DImageViewerEvents_Event
    {
        # region Implementation of all publish events

        event _DImageViewerEvents_CoordinateChangedEventHandler CoordinateChanged;
        event _DImageViewerEvents_ZoomChangedEventHandler ZoomChanged;
        event _DImageViewerEvents_TooltipNeededEventHandler TooltipNeeded;
        event _DImageViewerEvents_LeftClickEventHandler LeftClick;
        event _DImageViewerEvents_RightClickEventHandler RightClick;
        event _DImageViewerEvents_DrawingFinishedEventHandler DrawingFinished;
        event _DImageViewerEvents_DoppioClickEventHandler DoppioClick;

        #endregion
    }
}
