/*
 * Turns callbacks from the editor's event interface into calls on the owning AxTNxeditor, one
 * method per interface member. Each method puts the callback's arguments into a matching event
 * object, or a plain EventArgs when there are none, and passes it to the parent's matching Raise
 * method with the parent as sender. Callbacks with ref parameters copy values in before raising
 * and read them back afterwards, so handlers on the parent can change what goes back to the
 * caller. The only state is the parent reference, which is set once at construction.
 */
namespace AxTNXEDITORLib {
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// ClassInterfaceType.None means COM gets no class interface for this type, so it is reachable
    /// only through the interfaces it implements, here the editor's event interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxTNxeditorEventMulticaster : TNXEDITORLib._DTNxeditorEvents {
        
        /// <summary>
        /// Used as the target of every Raise call and also as the sender argument, so handlers see
        /// the control rather than this object. It is not checked for null, so a null parent makes
        /// the first callback throw NullReferenceException.
        /// </summary>
        private AxTNxeditor parent;
        
        /// <summary>
        /// Stores the given control as is. Nothing here subscribes this object to any event source;
        /// that wiring has to happen elsewhere before callbacks arrive.
        /// </summary>
        public AxTNxeditorEventMulticaster(AxTNxeditor parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// Every forwarding method follows this pattern: build one event object from the arguments
        /// in the same order, then make a single Raise call. Strings are passed on as received,
        /// with no null or empty checks.
        /// </summary>
        public virtual void CoordinateChange(string strX, string strY) {
            _DTNxeditorEvents_CoordinateChangeEvent e = new _DTNxeditorEvents_CoordinateChangeEvent(strX, strY);
            this.parent.RaiseOnCoordinateChange(this.parent, e);
        }
        
        public virtual void MessageChange(string strMessage) {
            _DTNxeditorEvents_MessageChangeEvent e = new _DTNxeditorEvents_MessageChangeEvent(strMessage);
            this.parent.RaiseOnMessageChange(this.parent, e);
        }
        
        public virtual void StatusBarChange(string statusBarText) {
            _DTNxeditorEvents_StatusBarChangeEvent e = new _DTNxeditorEvents_StatusBarChangeEvent(statusBarText);
            this.parent.RaiseOnStatusBarChange(this.parent, e);
        }
        
        /// <summary>
        /// The four bounds and the scale factor go through unchanged, and no ordering such as xmin
        /// &lt;= xmax is checked or enforced here.
        /// </summary>
        public virtual void ExtentChange(double xmin, double ymin, double xmax, double ymax, double scaleFactor) {
            _DTNxeditorEvents_ExtentChangeEvent e = new _DTNxeditorEvents_ExtentChangeEvent(xmin, ymin, xmax, ymax, scaleFactor);
            this.parent.RaiseOnExtentChange(this.parent, e);
        }
        
        public virtual void IdentifiedPoint(double x, double y) {
            _DTNxeditorEvents_IdentifiedPointEvent e = new _DTNxeditorEvents_IdentifiedPointEvent(x, y);
            this.parent.RaiseOnIdentifiedPoint(this.parent, e);
        }
        
        public virtual void IdentifiedRect(double xmin, double ymin, double xmax, double ymax) {
            _DTNxeditorEvents_IdentifiedRectEvent e = new _DTNxeditorEvents_IdentifiedRectEvent(xmin, ymin, xmax, ymax);
            this.parent.RaiseOnIdentifiedRect(this.parent, e);
        }
        
        /// <summary>
        /// Callbacks with no arguments create a new EventArgs on each call instead of sharing one
        /// instance.
        /// </summary>
        public virtual void DrawingFinished() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDrawingFinished(this.parent, e);
        }
        
        public virtual void DrawingStarted() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDrawingStarted(this.parent, e);
        }
        
        /// <summary>
        /// Round trip for ref parameters: the incoming values are copied into the event, handlers
        /// run, and the event's fields are copied back. For example, if a handler sets e.pX to
        /// 10.5, the caller receives pX = 10.5; with no handler changing it, the original value
        /// returns. If a handler throws, the copy-back lines never run.
        /// </summary>
        public virtual void CoordinateAdding(ref double pX, ref double pY) {
            _DTNxeditorEvents_CoordinateAddingEvent e = new _DTNxeditorEvents_CoordinateAddingEvent(pX, pY);
            this.parent.RaiseOnCoordinateAdding(this.parent, e);
            pX = e.pX;
            pY = e.pY;
        }
        
        public virtual void ArcAdded(string themeName, int featureCode, int featurePos, int featureID) {
            _DTNxeditorEvents_ArcAddedEvent e = new _DTNxeditorEvents_ArcAddedEvent(themeName, featureCode, featurePos, featureID);
            this.parent.RaiseOnArcAdded(this.parent, e);
        }
        
        public virtual void PointAdded(string themeName, int featureCode, int featurePos, int featureID) {
            _DTNxeditorEvents_PointAddedEvent e = new _DTNxeditorEvents_PointAddedEvent(themeName, featureCode, featurePos, featureID);
            this.parent.RaiseOnPointAdded(this.parent, e);
        }
        
        public virtual void PolygonAdded(string themeName, int featureCode, int featurePos, int featureID) {
            _DTNxeditorEvents_PolygonAddedEvent e = new _DTNxeditorEvents_PolygonAddedEvent(themeName, featureCode, featurePos, featureID);
            this.parent.RaiseOnPolygonAdded(this.parent, e);
        }
        
        /// <summary>
        /// The status arrives as a raw int and is forwarded without being mapped or checked against
        /// a range.
        /// </summary>
        public virtual void InteractStateChanged(int currentStatus) {
            _DTNxeditorEvents_InteractStateChangedEvent e = new _DTNxeditorEvents_InteractStateChangedEvent(currentStatus);
            this.parent.RaiseOnInteractStateChanged(this.parent, e);
        }
        
        public virtual void MeasuredLine(double x1, double y1, double x2, double y2) {
            _DTNxeditorEvents_MeasuredLineEvent e = new _DTNxeditorEvents_MeasuredLineEvent(x1, y1, x2, y2);
            this.parent.RaiseOnMeasuredLine(this.parent, e);
        }
        
        public virtual void MeasuredRect(double xmin, double ymin, double xmax, double ymax) {
            _DTNxeditorEvents_MeasuredRectEvent e = new _DTNxeditorEvents_MeasuredRectEvent(xmin, ymin, xmax, ymax);
            this.parent.RaiseOnMeasuredRect(this.parent, e);
        }
        
        /// <summary>
        /// The device context handle and rectangle are forwarded as plain ints. This method only
        /// raises the event and does no drawing of its own.
        /// </summary>
        public virtual void Paint(int hDC, int x, int y, int width, int height) {
            _DTNxeditorEvents_PaintEvent e = new _DTNxeditorEvents_PaintEvent(hDC, x, y, width, height);
            this.parent.RaiseOnPaintEvent(this.parent, e);
        }
        
        public virtual void ZoomRectStarted() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnZoomRectStarted(this.parent, e);
        }
        
        public virtual void ThemeWindowOpened() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnThemeWindowOpened(this.parent, e);
        }
        
        public virtual void ThemeWindowClosed() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnThemeWindowClosed(this.parent, e);
        }
        
        public virtual void SelectWindowOpened() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnSelectWindowOpened(this.parent, e);
        }
        
        public virtual void SelectWindowClosed() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnSelectWindowClosed(this.parent, e);
        }
        
        public virtual void GraphWindowOpened() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnGraphWindowOpened(this.parent, e);
        }
        
        public virtual void GraphWindowClosed() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnGraphWindowClosed(this.parent, e);
        }
        
        public virtual void ActiveThemeChanged(string newActiveTheme) {
            _DTNxeditorEvents_ActiveThemeChangedEvent e = new _DTNxeditorEvents_ActiveThemeChangedEvent(newActiveTheme);
            this.parent.RaiseOnActiveThemeChanged(this.parent, e);
        }
        
        /// <summary>
        /// doSplit follows the same copy-in, raise, copy-back order as CoordinateAdding, so
        /// whatever value the last handler leaves in e.doSplit is what the caller receives. With no
        /// handlers, the incoming value is returned.
        /// </summary>
        public virtual void PolygonSplitting(string themeName, int polygonID, int polygonsNumber, ref bool doSplit) {
            _DTNxeditorEvents_PolygonSplittingEvent e = new _DTNxeditorEvents_PolygonSplittingEvent(themeName, polygonID, polygonsNumber, doSplit);
            this.parent.RaiseOnPolygonSplitting(this.parent, e);
            doSplit = e.doSplit;
        }
        
        /// <summary>
        /// Both resulting polygon IDs and their areas are forwarded together with the original
        /// polygonID. No check here ties the areas to each other or to the original polygon.
        /// </summary>
        public virtual void PolygonSplitted(string themeName, int polygonID, int firstPolygonID, double firstPolygonArea, int secondPolygonID, double secondPolygonArea) {
            _DTNxeditorEvents_PolygonSplittedEvent e = new _DTNxeditorEvents_PolygonSplittedEvent(themeName, polygonID, firstPolygonID, firstPolygonArea, secondPolygonID, secondPolygonArea);
            this.parent.RaiseOnPolygonSplitted(this.parent, e);
        }
        
        /// <summary>
        /// The decision flows back through e.doMerge in the same way. Copying it back after the
        /// Raise call is what lets a handler's choice reach the caller.
        /// </summary>
        public virtual void PolygonsMerging(string themeName, int iDFirstPolygon, int iDSecondPolygon, ref bool doMerge) {
            _DTNxeditorEvents_PolygonsMergingEvent e = new _DTNxeditorEvents_PolygonsMergingEvent(themeName, iDFirstPolygon, iDSecondPolygon, doMerge);
            this.parent.RaiseOnPolygonsMerging(this.parent, e);
            doMerge = e.doMerge;
        }
        
        public virtual void PolygonsMerged(string themeName, int iDFirstPolygon, int iDSecondPolygon, int iDMergedPolygon, double areaMergedPolygon) {
            _DTNxeditorEvents_PolygonsMergedEvent e = new _DTNxeditorEvents_PolygonsMergedEvent(themeName, iDFirstPolygon, iDSecondPolygon, iDMergedPolygon, areaMergedPolygon);
            this.parent.RaiseOnPolygonsMerged(this.parent, e);
        }
        
        /// <summary>
        /// doCancel is copied back after handlers run, so a handler can change the outcome the
        /// caller sees. It is handled the same way as the other ref flags.
        /// </summary>
        public virtual void FeatureAttributeEditing(string themeName, TNXEDITORLib.FeatureType fType, int featureID, ref bool doCancel) {
            _DTNxeditorEvents_FeatureAttributeEditingEvent e = new _DTNxeditorEvents_FeatureAttributeEditingEvent(themeName, fType, featureID, doCancel);
            this.parent.RaiseOnFeatureAttributeEditing(this.parent, e);
            doCancel = e.doCancel;
        }
        
        /// <summary>
        /// Position, speed and heading are passed on unchanged, and no units or ranges are checked.
        /// </summary>
        public virtual void GpsFix(double x, double y, double z, double speed, double heading) {
            _DTNxeditorEvents_GpsFixEvent e = new _DTNxeditorEvents_GpsFixEvent(x, y, z, speed, heading);
            this.parent.RaiseOnGpsFix(this.parent, e);
        }
        
        /// <summary>
        /// All nine values, including the DateTime, go into the event in the same order they
        /// arrive. Nothing is passed back to the caller.
        /// </summary>
        public virtual void GpsPointCaptured(string themeName, TNXEDITORLib.FeatureType fType, int featureID, double x, double y, double z, double speed, double heading, System.DateTime time) {
            _DTNxeditorEvents_GpsPointCapturedEvent e = new _DTNxeditorEvents_GpsPointCapturedEvent(themeName, fType, featureID, x, y, z, speed, heading, time);
            this.parent.RaiseOnGpsPointCaptured(this.parent, e);
        }
    }
}
