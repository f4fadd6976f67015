/*
 * Wraps a COM image viewer control in a Windows Forms AxHost so that .NET code can set its
 * properties, call its methods and receive its events. Calls go one way: each public property and
 * method checks the ocx field and forwards to the COM interface, and throws
 * InvalidActiveXStateException while that field is null. Events go the other way. AxHost calls
 * AttachInterfaces to fill ocx and CreateSink to connect an AxImageViewerEventMulticaster. The
 * multicaster turns each COM callback into an event-data object and passes it to the wrapper's
 * matching RaiseOn method. The trailing classes and delegates define those event-data shapes and
 * handler signatures.
 */
namespace AxIMAGEVIEWERLib {
    
    
    /// <summary>
    /// DefaultEvent makes CoordinateChanged the handler the designer wires up on double-click. The
    /// Clsid attribute and the constructor's base argument carry the same class identifier, once
    /// with braces and once without, so both must change together.
    /// </summary>
    [System.ComponentModel.DefaultEvent("CoordinateChanged")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{37a4644c-e1dc-49be-baab-d24317f48df1}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxImageViewer : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// COM interface of the live control. It stays null until AttachInterfaces succeeds, and
        /// every forwarding property and method below tests it before use.
        /// </summary>
        private IMAGEVIEWERLib._DImageViewer ocx;
        
        /// <summary>
        /// Sink that receives COM callbacks; CreateSink creates it and this field keeps it
        /// referenced while the connection lasts.
        /// </summary>
        private AxImageViewerEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Connection made in CreateSink and released by DetachSink through Disconnect; it stays
        /// null if CreateSink threw before assigning it.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// AxHost uses the identifier string to create the COM object.
        /// </summary>
        public AxImageViewer() : 
                base("37a4644c-e1dc-49be-baab-d24317f48df1") {
            // Registers AboutBox so the About command AxHost offers at design time can run it;
            // AboutBox itself still needs ocx to be set.
            this.SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(this.AboutBox));
        }

        /// <summary>
        /// Hidden serialization keeps the designer from writing this value into generated code, so
        /// it is not persisted and has to be set at run time. DispId 1 ties it to the COM dispatch
        /// member. It forwards to the COM member Scale, while a wrapper property named Scale would
        /// hide the inherited Control.Scale method.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual double CtlScale {
            get {
                	// Reading before the COM object is attached, or after AttachInterfaces
                	// swallowed a failure, throws an exception that names this property and the
                	// get kind.
                	if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlScale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
			}
			return this.ocx.Scale;
            }
            set {
                // The set path makes the same check but reports the set kind, so the exception
                // shows which direction failed.
                if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CtlScale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
			}
			this.ocx.Scale = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual bool TooltipEnabled {
            get {
                	if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TooltipEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
			}
			return this.ocx.TooltipEnabled;
            }
            set {
                if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TooltipEnabled", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
			}
			this.ocx.TooltipEnabled = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual int TooltipDelay {
            get {
                	if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TooltipDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
			}
			return this.ocx.TooltipDelay;
            }
            set {
                if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TooltipDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
			}
			this.ocx.TooltipDelay = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual int ImageWidth {
            get {
                	if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
			}
			return this.ocx.ImageWidth;
            }
            set {
                if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
			}
			this.ocx.ImageWidth = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual int ImageHeight {
            get {
                	if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
			}
			return this.ocx.ImageHeight;
            }
            set {
                if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageHeight", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
			}
			this.ocx.ImageHeight = value;
            }
        }
        
        /// <summary>
        /// Each event fires only through its RaiseOn method below, which the multicaster calls with
        /// this wrapper as sender. Subscribing has no effect until CreateSink has connected.
        /// </summary>
        public event _DImageViewerEvents_CoordinateChangedEventHandler CoordinateChanged;
        public event _DImageViewerEvents_ZoomChangedEventHandler ZoomChanged;
        public event _DImageViewerEvents_TooltipNeededEventHandler TooltipNeeded;
        /// <summary>
        /// LeftClick and RightClick carry no data, so they use the plain EventHandler and receive a
        /// fresh EventArgs.
        /// </summary>
        public event System.EventHandler LeftClick;
        public event System.EventHandler RightClick;
        public event _DImageViewerEvents_DrawingFinishedEventHandler DrawingFinished;
        public event _DImageViewerEvents_DoppioClickEventHandler DoppioClick;
        
        /// <summary>
        /// Passes the path on unchanged and returns the control's own boolean result. The wrapper
        /// does no file or null checks, so how a bad path is handled depends on the control.
        /// </summary>
        public virtual bool ImageLoad(string imageFilePath) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageLoad", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			bool returnValue = this.ocx.ImageLoad(imageFilePath);
			return returnValue;
        }
        
        public virtual void ImageUnload() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImageUnload", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ImageUnload();
        }
        
        public virtual void ZoomAll() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomAll();
        }
        
        public virtual void ZoomPrevious() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomPrevious", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomPrevious();
        }
        
        public virtual void ZoomNext() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomNext", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomNext();
        }
        
        /// <summary>
        /// Returns the control's boolean unchanged; the paired ZoomPreviousIsAvailable below works
        /// the same way.
        /// </summary>
        public virtual bool ZoomNextIsAvailable() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomNextIsAvailable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			bool returnValue = this.ocx.ZoomNextIsAvailable();
			return returnValue;
        }
        
        public virtual bool ZoomPreviousIsAvailable() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomPreviousIsAvailable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			bool returnValue = this.ocx.ZoomPreviousIsAvailable();
			return returnValue;
        }
        
        /// <summary>
        /// SetInteractMode takes the typed InteractModeValue enum while GetInteractMode returns a
        /// plain int, so comparing the two needs a cast.
        /// </summary>
        public virtual void SetInteractMode(IMAGEVIEWERLib.InteractModeValue mode) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetInteractMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.SetInteractMode(mode);
        }
        
        /// <summary>
        /// Passes the bounds in the order xmin, ymin, xmax, ymax, the same order ZoomChanged
        /// reports them. The wrapper does not check that each minimum is below its maximum.
        /// </summary>
        public virtual void ZoomRect(double xmin, double ymin, double xmax, double ymax) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomRect(xmin, ymin, xmax, ymax);
        }
        
        /// <summary>
        /// The name and value strings go to the control as a pair, in that order, without checks.
        /// </summary>
        public virtual void TooltipAdd(string name, string value) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TooltipAdd", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.TooltipAdd(name, value);
        }
        
        public virtual void ZoomIn() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomIn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomIn();
        }
        
        public virtual void ZoomOut() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomOut", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ZoomOut();
        }
        
        public virtual int GetInteractMode() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetInteractMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			int returnValue = this.ocx.GetInteractMode();
			return returnValue;
        }
        
        /// <summary>
        /// Returns whatever object the control hands back, typed only as object, so the caller must
        /// cast it before use.
        /// </summary>
        public virtual object GetIDispatch() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetIDispatch", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			object returnValue = this.ocx.GetIDispatch();
			return returnValue;
        }
        
        /// <summary>
        /// Results come back through the ref parameters, so C# requires dx and dy to be assigned
        /// before the call; they hold the control's output afterwards. Together with
        /// ConvertDevice2World it maps between double world coordinates and int device coordinates.
        /// </summary>
        public virtual void ConvertWorld2Device(double x, double y, ref int dx, ref int dy) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ConvertWorld2Device", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ConvertWorld2Device(x, y, ref dx, ref dy);
        }
        
        /// <summary>
        /// Mirror of ConvertWorld2Device: it takes int device coordinates and writes double world
        /// coordinates into x and y.
        /// </summary>
        public virtual void ConvertDevice2World(int dx, int dy, ref double x, ref double y) {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ConvertDevice2World", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ConvertDevice2World(dx, dy, ref x, ref y);
        }
        
        public virtual void AboutBox() {
            if ((this.ocx == null)) {
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.AboutBox();
        }
        
        /// <summary>
        /// Relies on ocx already being set by AttachInterfaces. The cookie connects the multicaster
        /// to the control's _DImageViewerEvents source. Any failure, including a null ocx, is
        /// swallowed, so events are then left unconnected.
        /// </summary>
        protected override void CreateSink() {
            // Connect the event multicaster to the control's event source.
            try {
                this.eventMulticaster = new AxImageViewerEventMulticaster(this);
                this.cookie = 
                        new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, 
                                typeof(IMAGEVIEWERLib._DImageViewerEvents));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// If CreateSink failed, cookie is null and calling Disconnect throws. The catch swallows
        /// that here as well, so no exception leaves this method.
        /// </summary>
        protected override void DetachSink() {
            // Detach our sink (ie. event multicaster) from the control.
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// The cast to _DImageViewer throws if the object lacks that interface. The catch then
        /// leaves ocx null, so every wrapper member throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            // Populate the 'ocx' field with the actual instance of the ActiveX control.
            try {
                this.ocx = ((IMAGEVIEWERLib._DImageViewer)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }

        /// <summary>
        /// Called by the multicaster on each COM callback. The null check skips the call when there
        /// are no subscribers. All subscribers get the same event-data instance, so a change one
        /// handler makes to its public fields is seen by the handlers after it.
        /// </summary>
        internal void RaiseOnCoordinateChanged(object sender, _DImageViewerEvents_CoordinateChangedEvent e) {
            if ((this.CoordinateChanged != null)) {
                this.CoordinateChanged(sender, e);
            }
        }

        internal void RaiseOnZoomChanged(object sender, _DImageViewerEvents_ZoomChangedEvent e) {
            if ((this.ZoomChanged != null)) {
                this.ZoomChanged(sender, e);
            }
        }

        internal void RaiseOnTooltipNeeded(object sender, _DImageViewerEvents_TooltipNeededEvent e) {
            if ((this.TooltipNeeded != null)) {
                this.TooltipNeeded(sender, e);
            }
        }

        /// <summary>
        /// LeftClick and RightClick pass on the EventArgs the multicaster created, without checks.
        /// </summary>
        internal void RaiseOnLeftClick(object sender, System.EventArgs e) {
            if ((this.LeftClick != null)) {
                this.LeftClick(sender, e);
            }
        }

        internal void RaiseOnRightClick(object sender, System.EventArgs e) {
            if ((this.RightClick != null)) {
                this.RightClick(sender, e);
            }
        }

        internal void RaiseOnDrawingFinished(object sender, _DImageViewerEvents_DrawingFinishedEvent e) {
            if ((this.DrawingFinished != null)) {
                this.DrawingFinished(sender, e);
            }
        }

        /// <summary>
        /// Same pattern as the other raisers: the sender is whatever the multicaster passes, which
        /// is the wrapper itself.
        /// </summary>
        internal void RaiseOnDoppioClick(object sender, _DImageViewerEvents_DoppioClickEvent e) {
            if ((this.DoppioClick != null)) {
                this.DoppioClick(sender, e);
            }
        }
    }
    
    /// <summary>
    ///AxImageViewer Event Multicaster
    /// CoordinateChanged(double x, double y)
    /// ZoomChanged(double xmin, double ymin, double xmax, double ymax, double scaleFactor)
    /// TooltipNeeded(double x, double y)
    /// LeftClick()
    /// RightClick()
    /// DrawingFinished(int hdc, int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize)
    /// DoppioClick(double x, double y)
    ///</summary>
    internal class AxImageViewerEventMulticaster : IMAGEVIEWERLib._DImageViewerEvents {
        
        /// <summary>
        /// Wrapper that owns this sink. Each callback passes it as sender, so handlers see the
        /// AxImageViewer rather than the COM object.
        /// </summary>
        private AxImageViewer parent;
        
        public AxImageViewerEventMulticaster(AxImageViewer parent) {
            // The reference is set once here, and every callback method uses it without a null
            // check.
            this.parent = parent;
        }
        
        ///<summary>
        ///Delegate to the CoordinateChanged event handler.
        ///</summary>
        public void CoordinateChanged(double x, double y) {
            // Copies x and y into a new event-data object for each callback, so a handler can keep
            // it without a later callback overwriting it.
            _DImageViewerEvents_CoordinateChangedEvent e = new _DImageViewerEvents_CoordinateChangedEvent(x, y);
            this.parent.RaiseOnCoordinateChanged(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the ZoomChanged event handler.
        ///</summary>
        public void ZoomChanged(double xmin, double ymin, double xmax, double ymax, double scaleFactor) {
            // scaleFactor comes along with the four visible bounds, and all five values pass
            // through untouched.
            _DImageViewerEvents_ZoomChangedEvent e = new _DImageViewerEvents_ZoomChangedEvent(xmin, ymin, xmax, ymax, scaleFactor);
            this.parent.RaiseOnZoomChanged(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the TooltipNeeded event handler.
        ///</summary>
        public void TooltipNeeded(double x, double y) {
            _DImageViewerEvents_TooltipNeededEvent e = new _DImageViewerEvents_TooltipNeededEvent(x, y);
            this.parent.RaiseOnTooltipNeeded(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the LeftClick event handler.
        ///</summary>
        public void LeftClick() {
            // A new EventArgs is allocated on every click even though it carries no data.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnLeftClick(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the RightClick event handler.
        ///</summary>
        public void RightClick() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnRightClick(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the DrawingFinished event handler.
        ///</summary>
        public void DrawingFinished(int hdc, int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize) {
            // hdc arrives as a 32-bit int and is stored as one; nothing here converts it to a
            // handle type.
            _DImageViewerEvents_DrawingFinishedEvent e = new _DImageViewerEvents_DrawingFinishedEvent(hdc, w, h, xmin, ymin, xmax, ymax, cellsize);
            this.parent.RaiseOnDrawingFinished(this.parent, e);
        }
        
        ///<summary>
        ///Delegate to the DoppioClick event handler.
        ///</summary>
        public void DoppioClick(double x, double y) {
            // DoppioClick follows the same pattern as CoordinateChanged: two doubles copied into a
            // new event object.
            _DImageViewerEvents_DoppioClickEvent e = new _DImageViewerEvents_DoppioClickEvent(x, y);
            this.parent.RaiseOnDoppioClick(this.parent, e);
        }
    }
    
    /// <summary>
    /// Event data for CoordinateChanged, kept in public mutable fields rather than properties and
    /// filled only by the constructor.
    /// </summary>
    public class _DImageViewerEvents_CoordinateChangedEvent {
        
        public double x;
        
        public double y;
        
        public _DImageViewerEvents_CoordinateChangedEvent(double x, double y) {
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Event data for ZoomChanged: the four bounds and scaleFactor, in the same order as the
    /// constructor parameters.
    /// </summary>
    public class _DImageViewerEvents_ZoomChangedEvent {
        
        public double xmin;
        
        public double ymin;
        
        public double xmax;
        
        public double ymax;
        
        public double scaleFactor;
        
        public _DImageViewerEvents_ZoomChangedEvent(double xmin, double ymin, double xmax, double ymax, double scaleFactor) {
            this.xmin = xmin;
            this.ymin = ymin;
            this.xmax = xmax;
            this.ymax = ymax;
            this.scaleFactor = scaleFactor;
        }
    }
    
    /// <summary>
    /// Event data for TooltipNeeded: only the position, with no field for a handler to return a
    /// value in.
    /// </summary>
    public class _DImageViewerEvents_TooltipNeededEvent {
        
        public double x;
        
        public double y;
        
        public _DImageViewerEvents_TooltipNeededEvent(double x, double y) {
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Event data for DrawingFinished: three int values, then four bounds and cellsize, all as
    /// delivered by the control.
    /// </summary>
    public class _DImageViewerEvents_DrawingFinishedEvent {
        
        public int hdc;
        
        public int w;
        
        public int h;
        
        public double xmin;
        
        public double ymin;
        
        public double xmax;
        
        public double ymax;
        
        public double cellsize;
        
        /// <summary>
        /// Each argument goes into the field of the same name, so the field order matches the
        /// callback's parameter order.
        /// </summary>
        public _DImageViewerEvents_DrawingFinishedEvent(int hdc, int w, int h, double xmin, double ymin, double xmax, double ymax, double cellsize) {
            this.hdc = hdc;
            this.w = w;
            this.h = h;
            this.xmin = xmin;
            this.ymin = ymin;
            this.xmax = xmax;
            this.ymax = ymax;
            this.cellsize = cellsize;
        }
    }
    
    /// <summary>
    /// Event data for DoppioClick, shaped like the CoordinateChanged data but kept as a separate
    /// type.
    /// </summary>
    public class _DImageViewerEvents_DoppioClickEvent {
        
        public double x;
        
        public double y;
        
        public _DImageViewerEvents_DoppioClickEvent(double x, double y) {
            this.x = x;
            this.y = y;
        }
    }
    
    /// <summary>
    /// Each handler delegate takes object sender and its matching event-data class; a method must
    /// use exactly these parameter types to be attached.
    /// </summary>
    public delegate void _DImageViewerEvents_CoordinateChangedEventHandler(object sender, _DImageViewerEvents_CoordinateChangedEvent e);
    
    public delegate void _DImageViewerEvents_ZoomChangedEventHandler(object sender, _DImageViewerEvents_ZoomChangedEvent e);
    
    public delegate void _DImageViewerEvents_TooltipNeededEventHandler(object sender, _DImageViewerEvents_TooltipNeededEvent e);
    
    public delegate void _DImageViewerEvents_DrawingFinishedEventHandler(object sender, _DImageViewerEvents_DrawingFinishedEvent e);
    
    public delegate void _DImageViewerEvents_DoppioClickEventHandler(object sender, _DImageViewerEvents_DoppioClickEvent e);
}
