/*
 * Wraps an ActiveX control, identified by its CLSID, as a Windows Forms control so .NET code can
 * call its methods and host it on a form. AxHost creates the underlying object from the GUID given
 * to the base constructor and, once it exists, calls AttachInterfaces, which casts it to
 * ObteRia._DVelmelin3base and stores it in ocx. Every public method checks ocx, forwards its
 * arguments unchanged and returns whatever the control returns. CreateSink and DetachSink connect
 * and disconnect an AxVelmelin3baseEventMulticaster as the event sink through a connection-point
 * cookie. All three lifecycle overrides swallow exceptions, so a failed attach only shows up
 * later, when a forwarding method finds ocx null and throws InvalidActiveXStateException.
 */
namespace AxObteRia {
    
    
    /// <summary>
    /// The same GUID is passed to the base constructor below. DesignTimeVisible(true) lets the
    /// Windows Forms designer show the control.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{50a39153-511b-4589-8cb1-2e68a0e0909a}")]
    [System.ComponentModel.DesignTimeVisible(true)]
    public class AxVelmelin3base : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed reference to the live control, assigned only in AttachInterfaces. It stays null
        /// until then, or if the cast there fails, and each public method checks it before use.
        /// </summary>
        private ObteRia._DVelmelin3base ocx;

        /// <summary>
        /// Event sink object created in CreateSink and handed to the connection point.
        /// </summary>
        private AxVelmelin3baseEventMulticaster eventMulticaster;

        /// <summary>
        /// Handle for the connection made in CreateSink, used by DetachSink to disconnect. It stays
        /// null if CreateSink throws before assigning it.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the CLSID to AxHost, which uses it to create the COM object. No field is set
        /// here, so ocx is null until AttachInterfaces runs.
        /// </summary>
        public AxVelmelin3base() : 
                base("50a39153-511b-4589-8cb1-2e68a0e0909a") {
        }

        /// <summary>
        /// Forwards to the control's LegendLoad and returns its integer result unchanged. If ocx is
        /// null, it throws InvalidActiveXStateException naming the method and MethodInvoke instead,
        /// so no call reaches the control. Every public method below follows this same
        /// guard-then-forward pattern.
        /// </summary>
        public virtual int LegendLoad(string legendFilePath) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LegendLoad", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.LegendLoad(legendFilePath);
            return returnValue;
        }

        /// <summary>
        /// Returns the control's string as is; the wrapper adds no null or empty check on query or
        /// on the result.
        /// </summary>
        public virtual string Read(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Read", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.Read(query);
            return returnValue;
        }

        /// <summary>
        /// The query and a file path are both handed to the control; the int returned is whatever
        /// the control reports, and this code attaches no meaning to it.
        /// </summary>
        public virtual int BmpTree(string query, string filePathBMP) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpTree", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.BmpTree(query, filePathBMP);
            return returnValue;
        }

        public virtual int BmpTreeValues(string query, string filePathBMP) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpTreeValues", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.BmpTreeValues(query, filePathBMP);
            return returnValue;
        }

        public virtual string Explore(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Explore", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.Explore(query);
            return returnValue;
        }

        /// <summary>
        /// FindFirst and FindAll take the same three strings in the same order: propertyName,
        /// propertyValue, query. Because all three are strings, reordering them here would send
        /// values to the wrong COM parameters with no compile error.
        /// </summary>
        public virtual string FindFirst(string propertyName, string propertyValue, string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FindFirst", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.FindFirst(propertyName, propertyValue, query);
            return returnValue;
        }

        public virtual string FindAll(string propertyName, string propertyValue, string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FindAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.FindAll(propertyName, propertyValue, query);
            return returnValue;
        }

        public virtual string Tree(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Tree", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.Tree(query);
            return returnValue;
        }

        public virtual string TreePath(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TreePath", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.TreePath(query);
            return returnValue;
        }

        public virtual string TreeValues(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TreeValues", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.TreeValues(query);
            return returnValue;
        }

        public virtual string DotTree(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DotTree", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.DotTree(query);
            return returnValue;
        }

        public virtual string DotTreeValues(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DotTreeValues", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.DotTreeValues(query);
            return returnValue;
        }

        /// <summary>
        /// The Modified variants add a third string, modifyString, passed after the path exactly as
        /// received.
        /// </summary>
        public virtual int BmpTreeModified(string query, string filePathBMP, string modifyString) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpTreeModified", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.BmpTreeModified(query, filePathBMP, modifyString);
            return returnValue;
        }

        public virtual int BmpTreeValuesModified(string query, string filePathBMP, string modifyString) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpTreeValuesModified", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.BmpTreeValuesModified(query, filePathBMP, modifyString);
            return returnValue;
        }

        /// <summary>
        /// Takes no arguments but still needs ocx, so it throws if called before AttachInterfaces
        /// has set it.
        /// </summary>
        public virtual int LegendUnload() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LegendUnload", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.LegendUnload();
            return returnValue;
        }

        /// <summary>
        /// Unlike LegendLoad, this passes a legend file path together with a query in one call; it
        /// does not itself call LegendLoad or LegendUnload.
        /// </summary>
        public virtual string LegendRead(string legendFilePath, string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LegendRead", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.LegendRead(legendFilePath, query);
            return returnValue;
        }

        public virtual int BmpClasses(string query, string filePathBMP) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpClasses", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.BmpClasses(query, filePathBMP);
            return returnValue;
        }

        public virtual string DotClasses(string query) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DotClasses", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            string returnValue = this.ocx.DotClasses(query);
            return returnValue;
        }

        /// <summary>
        /// The Plain methods mirror the Bmp ones, taking filePathTXT in place of filePathBMP; the
        /// wrapper passes the path through without checking it.
        /// </summary>
        public virtual int PlainTree(string query, string filePathTXT) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlainTree", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.PlainTree(query, filePathTXT);
            return returnValue;
        }

        public virtual int PlainTreeValues(string query, string filePathTXT) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlainTreeValues", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.PlainTreeValues(query, filePathTXT);
            return returnValue;
        }

        public virtual int PlainTreeModified(string query, string filePathTXT, string modifyString) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlainTreeModified", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.PlainTreeModified(query, filePathTXT, modifyString);
            return returnValue;
        }

        public virtual int PlainTreeValuesModified(string query, string filePathTXT, string modifyString) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlainTreeValuesModified", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.PlainTreeValuesModified(query, filePathTXT, modifyString);
            return returnValue;
        }

        public virtual int PlainClasses(string query, string filePathTXT) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlainClasses", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.PlainClasses(query, filePathTXT);
            return returnValue;
        }

        /// <summary>
        /// Builds a multicaster bound to this host and registers it with the control. This reads
        /// ocx, so it depends on AttachInterfaces having assigned it first. Any exception is
        /// swallowed, so the host keeps running without events and cookie may remain null.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxVelmelin3baseEventMulticaster(this);
                // Connects the multicaster to the control's event connection point for the
                // _DVelmelin3baseEvents interface; the cookie is what DetachSink later uses to
                // disconnect it.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(ObteRia._DVelmelin3baseEvents));
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// Any exception is caught and ignored so teardown continues, including the
        /// NullReferenceException raised when cookie was never set.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }

        /// <summary>
        /// Called by AxHost once the underlying control exists, to obtain the typed interface the
        /// forwarding methods use.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                // If the object does not implement _DVelmelin3base, the cast throws and the
                // exception is swallowed. ocx then stays null, and every later call throws
                // InvalidActiveXStateException.
                this.ocx = ((ObteRia._DVelmelin3base)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
    }
    
    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM sees
    /// this object only through the interfaces it implements, here _DVelmelin3baseEvents.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxVelmelin3baseEventMulticaster : ObteRia._DVelmelin3baseEvents {
        
        /// <summary>
        /// The host passed in by CreateSink when this sink is built.
        /// </summary>
        private AxVelmelin3base parent;
        
        public AxVelmelin3baseEventMulticaster(AxVelmelin3base parent) {
            this.parent = parent;
        }
    }
}
