/*
 * Receives events from the COM image viewer through the _DImageViewerEvents interface and forwards
 * each one to the owning AxImageViewer wrapper. Each handler packs its COM arguments into a
 * matching event-argument object, then calls the parent's corresponding Raise method with the
 * parent as sender. The parent reference, set at construction, is the only shared state.
 */
using System;
using System.Runtime.InteropServices;


namespace AxIMAGEVIEWERLib
{
    // Event multicaster
    [ClassInterface(ClassInterfaceType.None)]
    public class AxImageViewerEventMulticaster :
      IMAGEVIEWERLib._DImageViewerEvents
    {

        /// <summary>
        /// Every handler dereferences this without checking, so a null parent makes the first
        /// incoming event throw.
        /// </summary>
        AxImageViewer parent;

        // Constructor
        public AxImageViewerEventMulticaster(AxImageViewer parent)
        {
            this.parent = parent;
        }

        public virtual void CoordinateChanged(double x, double y)
        {
            _DImageViewerEvents_CoordinateChangedEvent e = new
              _DImageViewerEvents_CoordinateChangedEvent
              (x, y);
            // The parent, not this multicaster, is passed as sender, so subscribers see the
            // wrapper control as the event source.
            parent.RaiseOnCoordinateChanged(parent, e);
        }

        public virtual void ZoomChanged(double xmin, double ymin, double xmax, double ymax, double scaleFactor)
        {
            _DImageViewerEvents_ZoomChangedEvent e = new
              _DImageViewerEvents_ZoomChangedEvent
              (xmin, ymin, xmax, ymax, scaleFactor);
            parent.RaiseOnZoomChanged(parent, e);
        }

        public virtual void TooltipNeeded(double x, double y)
        {
            _DImageViewerEvents_TooltipNeededEvent e = new
              _DImageViewerEvents_TooltipNeededEvent
              (x, y);
            parent.RaiseOnTooltipNeeded(parent, e);
        }

        public virtual void LeftClick()
        {
            // The COM click events carry no data, so an empty EventArgs is raised.
            System.EventArgs e = new
              System.EventArgs
              ();
            parent.RaiseOnLeftClick(parent, e);
        }

        public virtual void RightClick()
        {
            System.EventArgs e = new
              System.EventArgs
              ();
            parent.RaiseOnRightClick(parent, e);
        }

        public virtual void DrawingFinished(int hdc, int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize)
        {
            _DImageViewerEvents_DrawingFinishedEvent e = new
              _DImageViewerEvents_DrawingFinishedEvent
              (hdc, w, h, xmin, ymin, xmax, ymax, cellsize);
            parent.RaiseOnDrawingFinished(parent, e);
        }

        public virtual void DoppioClick(double x, double y)
        {
            _DImageViewerEvents_DoppioClickEvent e = new
              _DImageViewerEvents_DoppioClickEvent
              (x, y);
            parent.RaiseOnDoppioClick(parent, e);
        }
    }
}
