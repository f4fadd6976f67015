/*
 * Wraps an ActiveX editing control in an AxHost subclass so that Windows Forms code can read and
 * write its properties, call its methods and subscribe to its events. Once AxHost creates the
 * ActiveX instance, AttachInterfaces stores the typed COM interface in ocx. Every property and
 * method then forwards straight to ocx, and throws InvalidActiveXStateException while ocx is still
 * null. CreateSink connects a sink object, built with a reference to this wrapper, to the
 * control's event interface, and DetachSink disconnects it. The internal RaiseOn methods invoke
 * whatever delegates the public event accessors have combined into the matching private fields.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.ComponentModel;

namespace AxTNXEDITORLib
{
	/// <summary>
	///This class wraps the OLE control contained in the TNXEDITORLib.dll.
	///</summary>
	[DefaultEvent("CoordinateChange"),
	DesignTimeVisible(true),
	System.Windows.Forms.AxHost.ClsidAttribute("{110cca65-dd35-11d3-aaff-00a02451ab7c}")]	
	public class AxTNxeditor: AxHost 
	{
		/// <summary>
		/// Typed COM interface of the hosted control, and the single link every property and method
		/// uses to reach it. It stays null until AttachInterfaces succeeds, and each getter, setter
		/// and method checks it first, throwing InvalidActiveXStateException rather than
		/// dereferencing null. If the cast in AttachInterfaces fails, nothing else assigns it, so
		/// it stays null for the life of the wrapper.
		/// </summary>
		private TNXEDITORLib._DTNxeditor ocx = null;
		
		/// <summary>
		/// Sink object created in CreateSink with a reference to this wrapper and registered with
		/// the control's connection point. It is assigned before the cookie is made, so it can be
		/// non-null even when the connection itself failed.
		/// </summary>
		private AxTNxeditorEventMulticaster eventMulticaster = null;
		
		/// <summary>
		/// Handle for the event connection made in CreateSink, and the only thing DetachSink acts
		/// on. It stays null when the connection attempt throws, and the catch in DetachSink then
		/// absorbs the exception from calling Disconnect on it.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
		/// <summary>
		/// One private multicast delegate backs each public event. The event's add and remove
		/// accessors rebuild the field with Delegate.Combine or Delegate.Remove, and the matching
		/// RaiseOn method reads it. A null field means there are no subscribers, and that is the
		/// value each field starts with.
		/// </summary>
		private _DTNxeditorEvents_CoordinateChangeEventHandler
			_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate;
		private _DTNxeditorEvents_MessageChangeEventHandler
			_DTNxeditorEvents_MessageChangeEventHandler_Delegate;
		private _DTNxeditorEvents_StatusBarChangeEventHandler
			_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate;
		private _DTNxeditorEvents_ExtentChangeEventHandler
			_DTNxeditorEvents_ExtentChangeEventHandler_Delegate;
		private _DTNxeditorEvents_IdentifiedPointEventHandler
			_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate;
		private _DTNxeditorEvents_IdentifiedRectEventHandler
			_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate;
		/// <summary>
		/// Events whose notification carries no data use plain System.EventHandler. Their RaiseOn
		/// methods therefore take System.EventArgs instead of a per-event argument class.
		/// </summary>
		private System.EventHandler
			DrawingFinishedEventHandler_Delegate;
		private System.EventHandler
			DrawingStartedEventHandler_Delegate;
		private _DTNxeditorEvents_CoordinateAddingEventHandler
			_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate;
		private _DTNxeditorEvents_ArcAddedEventHandler
			_DTNxeditorEvents_ArcAddedEventHandler_Delegate;
		private _DTNxeditorEvents_PointAddedEventHandler
			_DTNxeditorEvents_PointAddedEventHandler_Delegate;
		private _DTNxeditorEvents_PolygonAddedEventHandler
			_DTNxeditorEvents_PolygonAddedEventHandler_Delegate;
		private _DTNxeditorEvents_InteractStateChangedEventHandler
			_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate;
		private _DTNxeditorEvents_MeasuredLineEventHandler
			_DTNxeditorEvents_MeasuredLineEventHandler_Delegate;
		private _DTNxeditorEvents_MeasuredRectEventHandler
			_DTNxeditorEvents_MeasuredRectEventHandler_Delegate;
		private _DTNxeditorEvents_PaintEventHandler
			_DTNxeditorEvents_PaintEventHandler_Delegate;
		/// <summary>
		/// Holds the ZoomRectStarted subscribers. Only the event accessors and
		/// RaiseOnZoomRectStarted touch it, and the EventoZoomRectStarted method further down never
		/// does.
		/// </summary>
		private System.EventHandler
			ZoomRectStartedEventHandler_Delegate;
		private System.EventHandler
			ThemeWindowOpenedEventHandler_Delegate;
		private System.EventHandler
			ThemeWindowClosedEventHandler_Delegate;
		private System.EventHandler
			SelectWindowOpenedEventHandler_Delegate;
		private System.EventHandler
			SelectWindowClosedEventHandler_Delegate;
		private System.EventHandler
			GraphWindowOpenedEventHandler_Delegate;
		private System.EventHandler
			GraphWindowClosedEventHandler_Delegate;
		private _DTNxeditorEvents_ActiveThemeChangedEventHandler
			_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate;
		private _DTNxeditorEvents_PolygonSplittingEventHandler
			_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate;
		private _DTNxeditorEvents_PolygonSplittedEventHandler
			_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate;
		private _DTNxeditorEvents_PolygonsMergingEventHandler
			_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate;
		private _DTNxeditorEvents_PolygonsMergedEventHandler
			_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate;
		private _DTNxeditorEvents_FeatureAttributeEditingEventHandler
			_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate;
		private _DTNxeditorEvents_GpsFixEventHandler
			_DTNxeditorEvents_GpsFixEventHandler_Delegate;
		private _DTNxeditorEvents_GpsPointCapturedEventHandler
			_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate;

		/// <summary>
		/// Passes the control's class ID to AxHost, which uses it to create the ActiveX instance.
		/// The string matches the GUID in the ClsidAttribute on the class.
		/// </summary>
		public AxTNxeditor() : base("110cca65-dd35-11d3-aaff-00a02451ab7c")
		{
			// Registers AboutBox as the handler AxHost calls when the host asks for the control's
			// about box. AboutBox throws while ocx is null, so asking for it before the control
			// exists fails with InvalidActiveXStateException.
			SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(AboutBox));
		}	

		/// <summary>
		/// Hidden serialization stops the Windows Forms designer from writing this value into
		/// generated initialization code, so the value is only ever set at run time. DispId records
		/// the COM dispatch ID of the matching member on the control. Every property in this class
		/// carries the same pair of attributes.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
		public virtual System.String CryptingPassword 
		{
			get
			{
				// ocx is filled only once the ActiveX instance exists, so a read before then, or
				// after AttachInterfaces failed, ends here. ActiveXInvokeKind tells the exception
				// whether a get, a set or a method call was refused.
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("CryptingPassword", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				// The wrapper has no field for this value, so every read crosses the COM boundary
				// and returns whatever the control currently holds.
				return ocx.CryptingPassword;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("CryptingPassword", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// No check is made here, so the value, null included, goes straight to the
				// control.
				ocx.CryptingPassword = value;
			}
		}

		/// <summary>
		/// ComAliasName records that the control's own type for this property is a 32-bit unsigned
		/// OLE color, while .NET callers see System.Drawing.Color. The getter and the setter each
		/// convert between the two forms.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.UInt32")]
		[DispId(2)]
		public virtual System.Drawing.Color OverviewRectColor 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				// GetColorFromOleColor reads the low three bytes as red, green and blue, so
				// 0x00563412 comes back as a Color with R=0x12, G=0x34 and B=0x56. A color read
				// this way is opaque.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.OverviewRectColor);
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// GetOleColorFromColor packs the channels the other way round and drops alpha.
				// Color.FromArgb(128, 0x12, 0x34, 0x56) is sent as 0x00563412, and reading it back
				// yields the same red, green and blue with alpha 255.
				ocx.OverviewRectColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}
		
		/// <summary>
		/// Forwarded as a plain int with no range check, so zero or a negative width reaches the
		/// control unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(3)]
		public virtual int OverviewRectWidth 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverviewRectWidth;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverviewRectWidth = value;
			}
		}

		/// <summary>
		/// The wrapper keeps no overview state of its own. This flag and the OverviewRect methods
		/// near the end all read or change only what the control holds.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(4)]
		public virtual bool OverviewRectActive 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectActive", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverviewRectActive;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("OverviewRectActive", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverviewRectActive = value;
			}
		}

		/// <summary>
		/// Each read and each write goes to the control. Nothing in this wrapper batches or defers
		/// its own calls based on this flag.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(5)]
		public virtual bool Redraw 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("Redraw", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Redraw;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("Redraw", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Redraw = value;
			}
		}
		
		/// <summary>
		/// The Enable mouse flags from here on are independent booleans on the control. No code in
		/// this wrapper reads them when raising events, so any filtering of mouse input depends
		/// only on what the control does with them.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(6)]
		public virtual bool EnableLButtonDown 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonDown", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableLButtonDown;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonDown", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableLButtonDown = value;
			}
		}
		
		/// <summary>
		/// Same pass-through as EnableLButtonDown. Setting one mouse flag does not change any other
		/// here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(7)]
		public virtual bool EnableLButtonUp 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableLButtonUp;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableLButtonUp = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(8)]
		public virtual bool EnableMouseMove 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableMouseMove", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableMouseMove;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableMouseMove", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableMouseMove = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(9)]
		public virtual bool EnableRButtonDown 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableRButtonDown", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableRButtonDown;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableRButtonDown", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableRButtonDown = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(10)]
		public virtual bool EnableRButtonUp 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableRButtonUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableRButtonUp;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableRButtonUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableRButtonUp = value;
			}
		}

		/// <summary>
		/// The double-click flag is kept apart from the button up and down flags. Changing it here
		/// leaves those values as they were.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(11)]
		public virtual bool EnableLButtonDblClk 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonDblClk", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableLButtonDblClk;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("EnableLButtonDblClk", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableLButtonDblClk = value;
			}
		}

		/// <summary>
		/// RaiseOnPaintEvent never reads this flag. It invokes PaintEvent subscribers whenever it
		/// is called, so whether paint notifications flow depends on how the control reacts to the
		/// value set here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(12)]
		public virtual bool PaintEventWanted 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("PaintEventWanted", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PaintEventWanted;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("PaintEventWanted", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PaintEventWanted = value;
			}
		}

		/// <summary>
		/// This flag only sets a value on the control. The PolygonSplitting event accessors do not
		/// set it, so subscribing to that event does not by itself change what the control is told.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(13)]
		public virtual bool WantEventPolygonSplitting 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("WantEventPolygonSplitting", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.WantEventPolygonSplitting;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("WantEventPolygonSplitting", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.WantEventPolygonSplitting = value;
			}
		}

		/// <summary>
		/// Works like WantEventPolygonSplitting: it is separate from the PolygonsMerging accessors,
		/// and subscribing does not set it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(14)]
		public virtual bool WantEventPolygonsMerging 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("WantEventPolygonsMerging", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.WantEventPolygonsMerging;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("WantEventPolygonsMerging", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.WantEventPolygonsMerging = value;
			}
		}
		
		/// <summary>
		/// Subwindow1, Subwindow2, Subwindow3 and Main are four separate booleans on the control.
		/// The wrapper keeps no link between them, so setting one here does not clear the others.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(15)]
		public virtual bool MultiWindowIsSubwindow1 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowIsSubwindow1;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowIsSubwindow1 = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(16)]
		public virtual bool MultiWindowIsSubwindow2 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowIsSubwindow2;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowIsSubwindow2 = value;
			}
		}
		
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(17)]
		public virtual bool MultiWindowIsSubwindow3 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowIsSubwindow3;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsSubwindow3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowIsSubwindow3 = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(18)]
		public virtual bool MultiWindowIsMain 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsMain", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowIsMain;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowIsMain", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowIsMain = value;
			}
		}

		/// <summary>
		/// Browsable(false) also hides this from the property grid, on top of keeping it out of
		/// designer-generated code. ComAliasName notes that the control's type is a 32-bit integer,
		/// which maps directly to int with no conversion.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[System.ComponentModel.Browsable(false)]
		[DispId(19)]
		[ComAliasName("System.Int32")]
		public virtual int MultiWindowView 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowView", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				// Returned as the control reports it, without any range check or mapping.
				return ocx.MultiWindowView;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowView", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowView = value;
			}
		}

		/// <summary>
		/// Handled like MultiWindowView: hidden from the property grid and from generated code, and
		/// forwarded as a plain int.
		/// </summary>
		[System.ComponentModel.Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("System.Int32")]
		[DispId(20)]
		public virtual int MultiWindowDocument 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowDocument", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowDocument;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowDocument", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowDocument = value;
			}
		}

		/// <summary>
		/// SyncMode is the enum from the TNXEDITORLib interop assembly, so values pass through
		/// without conversion. The six SyncMode properties are named for Main with 1, 2 and 3 in
		/// each order, and each is a separate value on the control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(21)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncModeMain1 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncModeMain1;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain1", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncModeMain1 = value;
			}
		}
		
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(22)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncModeMain2 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncModeMain2;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain2", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncModeMain2 = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(23)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncModeMain3 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncModeMain3;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncModeMain3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncModeMain3 = value;
			}
		}
		
		/// <summary>
		/// The 1Main, 2Main and 3Main properties are separate members from Main1, Main2 and Main3.
		/// Setting one of them leaves its counterpart as it was.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(24)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncMode1Main 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode1Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncMode1Main;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode1Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncMode1Main = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(25)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncMode2Main 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode2Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncMode2Main;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode2Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncMode2Main = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(26)]
		public virtual TNXEDITORLib.SyncMode MultiWindowSyncMode3Main 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode3Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowSyncMode3Main;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowSyncMode3Main", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowSyncMode3Main = value;
			}
		}

		/// <summary>
		/// A double forwarded untouched. A zero, negative or NaN factor is not rejected here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(27)]
		public virtual double MultiWindowRasterConvertFactor 
		{
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowRasterConvertFactor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MultiWindowRasterConvertFactor;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.
						InvalidActiveXStateException("MultiWindowRasterConvertFactor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MultiWindowRasterConvertFactor = value;
			}
		}
		

		/// <summary>
		/// Subscribers are kept in the private delegate field, not in the inherited Control.Events
		/// list.
		/// </summary>
		public event _DTNxeditorEvents_CoordinateChangeEventHandler CoordinateChange
		{
			// Synchronized makes each add and remove accessor lock on this instance, so concurrent
			// subscriptions cannot overwrite each other's update to the field.
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				// Combine returns the other argument when one side is null, so the first
				// subscriber simply becomes the field's value. Adding the same handler twice
				// stores it twice, and it then runs twice for each event.
				_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate
					= (_DTNxeditorEvents_CoordinateChangeEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				// Remove takes out only the last matching occurrence. With handler h added twice,
				// one remove leaves a single h and a second leaves null. Removing a handler that
				// was never added leaves the field unchanged without error.
				_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate
					= (_DTNxeditorEvents_CoordinateChangeEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_MessageChangeEventHandler MessageChange
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_MessageChangeEventHandler_Delegate
					= (_DTNxeditorEvents_MessageChangeEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_MessageChangeEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_MessageChangeEventHandler_Delegate
					= (_DTNxeditorEvents_MessageChangeEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_MessageChangeEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_StatusBarChangeEventHandler StatusBarChange
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate
					= (_DTNxeditorEvents_StatusBarChangeEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate
					= (_DTNxeditorEvents_StatusBarChangeEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_ExtentChangeEventHandler ExtentChange
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_ExtentChangeEventHandler_Delegate
					= (_DTNxeditorEvents_ExtentChangeEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_ExtentChangeEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_ExtentChangeEventHandler_Delegate
					= (_DTNxeditorEvents_ExtentChangeEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_ExtentChangeEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_IdentifiedPointEventHandler IdentifiedPoint
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate
					= (_DTNxeditorEvents_IdentifiedPointEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate
					= (_DTNxeditorEvents_IdentifiedPointEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_IdentifiedRectEventHandler IdentifiedRect
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate
					= (_DTNxeditorEvents_IdentifiedRectEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate
					= (_DTNxeditorEvents_IdentifiedRectEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// From here on, every add and remove accessor follows the same Combine and Remove rules on
		/// its own field. Only the delegate type differs.
		/// </summary>
		public event System.EventHandler DrawingFinished
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				DrawingFinishedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(DrawingFinishedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				DrawingFinishedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(DrawingFinishedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler DrawingStarted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				DrawingStartedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(DrawingStartedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				DrawingStartedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(DrawingStartedEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// CoordinateAdding subscriptions go to their own field and stay apart from
		/// CoordinateChange. A handler on one of them is never called for the other.
		/// </summary>
		public event _DTNxeditorEvents_CoordinateAddingEventHandler CoordinateAdding
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate
					= (_DTNxeditorEvents_CoordinateAddingEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate
					= (_DTNxeditorEvents_CoordinateAddingEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_ArcAddedEventHandler ArcAdded
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_ArcAddedEventHandler_Delegate
					= (_DTNxeditorEvents_ArcAddedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_ArcAddedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_ArcAddedEventHandler_Delegate
					= (_DTNxeditorEvents_ArcAddedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_ArcAddedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_PointAddedEventHandler PointAdded
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PointAddedEventHandler_Delegate
					= (_DTNxeditorEvents_PointAddedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PointAddedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PointAddedEventHandler_Delegate
					= (_DTNxeditorEvents_PointAddedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PointAddedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_PolygonAddedEventHandler PolygonAdded
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PolygonAddedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonAddedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PolygonAddedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PolygonAddedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonAddedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PolygonAddedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_InteractStateChangedEventHandler InteractStateChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate
					= (_DTNxeditorEvents_InteractStateChangedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate
					= (_DTNxeditorEvents_InteractStateChangedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_MeasuredLineEventHandler MeasuredLine
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_MeasuredLineEventHandler_Delegate
					= (_DTNxeditorEvents_MeasuredLineEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_MeasuredLineEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_MeasuredLineEventHandler_Delegate
					= (_DTNxeditorEvents_MeasuredLineEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_MeasuredLineEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_MeasuredRectEventHandler MeasuredRect
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_MeasuredRectEventHandler_Delegate
					= (_DTNxeditorEvents_MeasuredRectEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_MeasuredRectEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_MeasuredRectEventHandler_Delegate
					= (_DTNxeditorEvents_MeasuredRectEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_MeasuredRectEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// Named PaintEvent, so it is separate from the inherited Control.Paint event. Handlers
		/// attached to Paint are not invoked by RaiseOnPaintEvent.
		/// </summary>
		public event _DTNxeditorEvents_PaintEventHandler PaintEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PaintEventHandler_Delegate
					= (_DTNxeditorEvents_PaintEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PaintEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PaintEventHandler_Delegate
					= (_DTNxeditorEvents_PaintEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PaintEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler ZoomRectStarted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				ZoomRectStartedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(ZoomRectStartedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				ZoomRectStartedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(ZoomRectStartedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler ThemeWindowOpened
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				ThemeWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(ThemeWindowOpenedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				ThemeWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(ThemeWindowOpenedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler ThemeWindowClosed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				ThemeWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(ThemeWindowClosedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				ThemeWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(ThemeWindowClosedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler SelectWindowOpened
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				SelectWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(SelectWindowOpenedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				SelectWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(SelectWindowOpenedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler SelectWindowClosed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				SelectWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(SelectWindowClosedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				SelectWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(SelectWindowClosedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler GraphWindowOpened
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				GraphWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(GraphWindowOpenedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				GraphWindowOpenedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(GraphWindowOpenedEventHandler_Delegate, value);
			}
		}

		public event System.EventHandler GraphWindowClosed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				GraphWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Combine
					(GraphWindowClosedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				GraphWindowClosedEventHandler_Delegate
					= (System.EventHandler)System.Delegate.Remove
					(GraphWindowClosedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_ActiveThemeChangedEventHandler ActiveThemeChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate
					= (_DTNxeditorEvents_ActiveThemeChangedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate
					= (_DTNxeditorEvents_ActiveThemeChangedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// Pairs by name with WantEventPolygonSplitting. This accessor only records the handler and
		/// never sets that flag.
		/// </summary>
		public event _DTNxeditorEvents_PolygonSplittingEventHandler PolygonSplitting
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonSplittingEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonSplittingEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_PolygonSplittedEventHandler PolygonSplitted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonSplittedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonSplittedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// As with PolygonSplitting, subscribing here does not set WantEventPolygonsMerging on the
		/// control.
		/// </summary>
		public event _DTNxeditorEvents_PolygonsMergingEventHandler PolygonsMerging
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonsMergingEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonsMergingEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_PolygonsMergedEventHandler PolygonsMerged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonsMergedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate
					= (_DTNxeditorEvents_PolygonsMergedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_FeatureAttributeEditingEventHandler FeatureAttributeEditing
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate
					= (_DTNxeditorEvents_FeatureAttributeEditingEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate
					= (_DTNxeditorEvents_FeatureAttributeEditingEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate, value);
			}
		}

		/// <summary>
		/// GpsFix and GpsPointCaptured keep separate subscriber lists. A handler must be added to
		/// each event it should hear.
		/// </summary>
		public event _DTNxeditorEvents_GpsFixEventHandler GpsFix
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_GpsFixEventHandler_Delegate
					= (_DTNxeditorEvents_GpsFixEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_GpsFixEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_GpsFixEventHandler_Delegate
					= (_DTNxeditorEvents_GpsFixEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_GpsFixEventHandler_Delegate, value);
			}
		}

		public event _DTNxeditorEvents_GpsPointCapturedEventHandler GpsPointCaptured
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate
					= (_DTNxeditorEvents_GpsPointCapturedEventHandler)System.Delegate.Combine
					(_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate
					= (_DTNxeditorEvents_GpsPointCapturedEventHandler)System.Delegate.Remove
					(_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate, value);
			}
		}


		/// <summary>
		/// Every method from here follows the properties' guard, with MethodInvoke marking a
		/// refused method call. Otherwise the arguments go to the control in the same order, and no
		/// try or catch surrounds the call, so any COM error propagates to the caller.
		/// </summary>
		public virtual bool Test()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("Test", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.Test());
			return ret;
		}

		/// <summary>
		/// cursorID is forwarded with no range check.
		/// </summary>
		public virtual void SetCustomCursor(int cursorID)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("SetCustomCursor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.SetCustomCursor(cursorID);
		}

		/// <summary>
		/// An overload added next to the inherited Control.Invalidate methods. It bypasses Windows
		/// Forms invalidation and hands the four integers to the control. Calls to Invalidate() or
		/// Invalidate(Rectangle) still reach the base Control versions, not this method.
		/// </summary>
		public virtual void Invalidate(int x, int y, int width, int height)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("Invalidate", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.Invalidate(x, y, width, height);
		}

		/// <summary>
		/// Only forwards the call to the control. It does not invoke the ZoomRectStarted delegate
		/// itself, so ZoomRectStarted subscribers are run only through RaiseOnZoomRectStarted.
		/// </summary>
		public virtual void EventoZoomRectStarted()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("EventoZoomRectStarted", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.EventoZoomRectStarted();
		}

		/// <summary>
		/// Same shape as Test: a call with no parameters whose bool result is returned unchanged.
		/// </summary>
		public virtual bool TestDevEl()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("TestDevEl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.TestDevEl());
			return ret;
		}

		/// <summary>
		/// Identical in form to TestDevEl, but forwarded to the control's separate TestDevEl2
		/// member.
		/// </summary>
		public virtual bool TestDevEl2()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("TestDevEl2", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.TestDevEl2());
			return ret;
		}

		/// <summary>
		/// pControl is typed object and is passed across with no type test, so the wrapper itself
		/// accepts any object, null included.
		/// </summary>
		public virtual void MultiWindowConnectControl1(object pControl)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowConnectControl1", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowConnectControl1(pControl);
		}

		/// <summary>
		/// Same forwarding as MultiWindowConnectControl1, but to the control's member numbered 2.
		/// </summary>
		public virtual void MultiWindowConnectControl2(object pControl)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowConnectControl2", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowConnectControl2(pControl);
		}

		/// <summary>
		/// Same forwarding as MultiWindowConnectControl1, but to the control's member numbered 3.
		/// </summary>
		public virtual void MultiWindowConnectControl3(object pControl)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowConnectControl3", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowConnectControl3(pControl);
		}

		/// <summary>
		/// Takes its object unchecked, like the numbered connect methods. The wrapper keeps no
		/// reference to pMain afterwards.
		/// </summary>
		public virtual void MultiWindowConnectMain(object pMain)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowConnectMain", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowConnectMain(pMain);
		}

		public virtual void MultiWindowInvalidateControl()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowInvalidateControl", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowInvalidateControl();
		}

		/// <summary>
		/// themeName goes across as is; no empty or null check is made here.
		/// </summary>
		public virtual void MultiWindowLoadRaster(string themeName)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowLoadRaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowLoadRaster(themeName);
		}

		/// <summary>
		/// The four ints go over in the order uLX, uLY, lRX, lRY. Swapping them at a call site is
		/// not detected here.
		/// </summary>
		public virtual void MultiWindowLoadRasterEx(string themeName
			, string rasterFilePath, int uLX
			, int uLY, int lRX, int lRY)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowLoadRasterEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowLoadRasterEx(themeName
				, rasterFilePath, uLX
				, uLY, lRX, lRY);
		}

		/// <summary>
		/// The disconnect methods take no argument, and the wrapper records nothing about earlier
		/// connect calls. Pairing each connect with a disconnect is left entirely to the caller.
		/// </summary>
		public virtual void MultiWindowDisconnectControl1()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowDisconnectControl1", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowDisconnectControl1();
		}

		public virtual void MultiWindowDisconnectControl2()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowDisconnectControl2", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowDisconnectControl2();
		}

		public virtual void MultiWindowDisconnectControl3()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowDisconnectControl3", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowDisconnectControl3();
		}

		public virtual void MultiWindowDisconnectMain()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowDisconnectMain", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowDisconnectMain();
		}

		/// <summary>
		/// MultiWindowSyncMain, MultiWindowSyncControlled and MultiWindowSync are three distinct
		/// control members. None of them reads the SyncMode properties on the wrapper side.
		/// </summary>
		public virtual void MultiWindowSyncMain()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowSyncMain", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowSyncMain();
		}

		/// <summary>
		/// origSubwindowNumber is forwarded without any check against the three numbered subwindows
		/// used elsewhere.
		/// </summary>
		public virtual void MultiWindowSyncControlled(int origSubwindowNumber)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowSyncControlled", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowSyncControlled(origSubwindowNumber);
		}

		/// <summary>
		/// doForceSync is passed through unchanged, and the wrapper adds no sync logic of its own.
		/// </summary>
		public virtual void MultiWindowSync(bool doForceSync)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowSync", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowSync(doForceSync);
		}

		public virtual void MultiWindowRasterCoordSetup()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowRasterCoordSetup", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowRasterCoordSetup();
		}

		/// <summary>
		/// Carries no theme name, unlike the load methods above. Nothing on the wrapper side tracks
		/// what was loaded.
		/// </summary>
		public virtual void MultiWindowUnloadRaster()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowUnloadRaster", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowUnloadRaster();
		}

		/// <summary>
		/// The save and load state methods return the control's bool unchanged. A false result is
		/// not turned into an exception, so callers must check it.
		/// </summary>
		public virtual bool MultiWindowSaveState(string projectPath)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowSaveState", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.MultiWindowSaveState(projectPath));
			return ret;
		}

		public virtual bool MultiWindowLoadState(string projectPath)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowLoadState", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.MultiWindowLoadState(projectPath));
			return ret;
		}

		/// <summary>
		/// The wrapper keeps no zoom history. ZoomBackIsValid and ZoomForwardIsValid below ask the
		/// control on every call.
		/// </summary>
		public virtual void ZoomBack()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("ZoomBack", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.ZoomBack();
		}

		public virtual void ZoomForward()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("ZoomForward", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.ZoomForward();
		}

		/// <summary>
		/// Callers can test this before ZoomBack. The wrapper itself does not, and calls ZoomBack
		/// on the control whatever this would have returned.
		/// </summary>
		public virtual bool ZoomBackIsValid()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("ZoomBackIsValid", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.ZoomBackIsValid());
			return ret;
		}

		public virtual bool ZoomForwardIsValid()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("ZoomForwardIsValid", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.ZoomForwardIsValid());
			return ret;
		}

		/// <summary>
		/// Resets history held by the control. The wrapper has no history of its own to clear.
		/// </summary>
		public virtual void MultiWindowZoomHistoryReset()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("MultiWindowZoomHistoryReset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.MultiWindowZoomHistoryReset();
		}

		/// <summary>
		/// Also reached through the delegate registered in the constructor. Like every other
		/// method, it throws while ocx is null.
		/// </summary>
		public virtual void AboutBox()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.AboutBox();
		}

		/// <summary>
		/// Returns the control's bool instead of throwing on failure. The path is forwarded without
		/// any check that it exists.
		/// </summary>
		public virtual bool LoadProject(string strPathProject)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("LoadProject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.LoadProject(strPathProject));
			return ret;
		}

		/// <summary>
		/// command is passed to the control without parsing or escaping, and only the control's
		/// bool result comes back.
		/// </summary>
		public virtual bool TNLexecute(string command)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("TNLexecute", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.TNLexecute(command));
			return ret;
		}

		/// <summary>
		/// The request string and the reply both pass through unchanged. Nothing here interprets
		/// either one.
		/// </summary>
		public virtual string TNLrequest(string request)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("TNLrequest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			string ret = (string)(ocx.TNLrequest(request));
			return ret;
		}

		/// <summary>
		/// DoCommand and DoCommandID trigger a control command by string and by integer ID. Neither
		/// returns a result, so they report no success or failure to the caller.
		/// </summary>
		public virtual void DoCommand(string strMenuItem)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("DoCommand", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.DoCommand(strMenuItem);
		}

		public virtual void DoCommandID(int nID)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("DoCommandID", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.DoCommandID(nID);
		}

		/// <summary>
		/// Forwards with no arguments. Whatever area it covers is decided entirely by the control.
		/// </summary>
		public virtual void OverviewRectAllProject()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("OverviewRectAllProject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.OverviewRectAllProject();
		}

		/// <summary>
		/// The coordinates are forwarded in the order xmin, ymin, xmax, ymax. A min larger than its
		/// max is not reordered here.
		/// </summary>
		public virtual void OverviewRectCoords(double xmin, double ymin
			, double xmax, double ymax)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("OverviewRectCoords", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.OverviewRectCoords(xmin, ymin
				, xmax, ymax);
		}

		/// <summary>
		/// Forwards to the control only. It does not change the inherited Control.Capture property.
		/// </summary>
		public virtual void ReleaseCapture()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("ReleaseCapture", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			ocx.ReleaseCapture();
		}

		/// <summary>
		/// The four int arguments after the path are forwarded unchanged and in order. LoadProject
		/// above takes only the path.
		/// </summary>
		public virtual bool LoadProjectEx(string strPathProject
			, int bApplicationFlagRedraw, int bExtentAll
			, int bOverviewRectActive, int bDoRefresh)
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("LoadProjectEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.LoadProjectEx(strPathProject
				, bApplicationFlagRedraw, bExtentAll
				, bOverviewRectActive, bDoRefresh));
			return ret;
		}

		/// <summary>
		/// Returns the control's bool result, with the same no-throw convention as LoadProject.
		/// </summary>
		public virtual bool NewProject()
		{
			if (ocx == null)
				throw new System.Windows.Forms.AxHost.
					InvalidActiveXStateException("NewProject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			bool ret = (bool)(ocx.NewProject());
			return ret;
		}

		/// <summary>
		/// AxHost calls this override to set up event delivery from the running control. It uses
		/// ocx as the event source, so it depends on AttachInterfaces having already set it. Any
		/// failure is swallowed: cookie stays null, and the control's events do not reach this
		/// wrapper through a sink.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				// Built first so it can be handed to the cookie. It receives this wrapper, whose
				// internal RaiseOn methods are reachable from inside this assembly.
				eventMulticaster = new AxTNxeditorEventMulticaster(this);
				// ConnectionPointCookie looks up the connection point for the _DTNxeditorEvents
				// interface on ocx and attaches the sink to it. The resulting cookie is what
				// DetachSink later disconnects.
				cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(TNXEDITORLib._DTNxeditorEvents));
			}
			catch (System.Exception)
			{
				
			}
		}

		/// <summary>
		/// Undoes CreateSink. Exceptions are swallowed, so a null cookie or an error from
		/// Disconnect lets teardown continue with no notice to the caller.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
				
			}
		}

		/// <summary>
		/// AxHost calls this once the ActiveX instance exists. GetOcx returns that instance, and
		/// the cast selects the typed interface that every member here calls.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				// A failed cast is caught below and leaves ocx null. Every later property or
				// method call then throws InvalidActiveXStateException.
				ocx = (TNXEDITORLib._DTNxeditor) GetOcx();
			}
			catch (System.Exception)
			{
				
			}
		}

		/// <summary>
		/// Every RaiseOn method follows one pattern. A null field means no one subscribed, and the
		/// call does nothing. Otherwise the handlers in the field's invocation list run in
		/// subscription order on the calling thread, with sender and e passed as given. An
		/// exception from one handler stops the rest and propagates to the caller.
		/// </summary>
		internal void RaiseOnCoordinateChange(object sender, _DTNxeditorEvents_CoordinateChangeEvent e)
		{
			if (_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_CoordinateChangeEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// Like every RaiseOn method here, this one does not take the lock used by the accessors.
		/// It reads the field directly.
		/// </summary>
		internal void RaiseOnMessageChange(object sender, _DTNxeditorEvents_MessageChangeEvent e)
		{
			if (_DTNxeditorEvents_MessageChangeEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_MessageChangeEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnStatusBarChange(object sender, _DTNxeditorEvents_StatusBarChangeEvent e)
		{
			if (_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_StatusBarChangeEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnExtentChange(object sender, _DTNxeditorEvents_ExtentChangeEvent e)
		{
			if (_DTNxeditorEvents_ExtentChangeEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_ExtentChangeEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnIdentifiedPoint(object sender, _DTNxeditorEvents_IdentifiedPointEvent e)
		{
			if (_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_IdentifiedPointEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnIdentifiedRect(object sender, _DTNxeditorEvents_IdentifiedRectEvent e)
		{
			if (_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_IdentifiedRectEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// For the EventArgs-only events, e is forwarded exactly as received; no new EventArgs is
		/// created here.
		/// </summary>
		internal void RaiseOnDrawingFinished(object sender, System.EventArgs e)
		{
			if (DrawingFinishedEventHandler_Delegate != null)
			{
				DrawingFinishedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnDrawingStarted(object sender, System.EventArgs e)
		{
			if (DrawingStartedEventHandler_Delegate != null)
			{
				DrawingStartedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnCoordinateAdding(object sender, _DTNxeditorEvents_CoordinateAddingEvent e)
		{
			if (_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_CoordinateAddingEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnArcAdded(object sender, _DTNxeditorEvents_ArcAddedEvent e)
		{
			if (_DTNxeditorEvents_ArcAddedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_ArcAddedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnPointAdded(object sender, _DTNxeditorEvents_PointAddedEvent e)
		{
			if (_DTNxeditorEvents_PointAddedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PointAddedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnPolygonAdded(object sender, _DTNxeditorEvents_PolygonAddedEvent e)
		{
			if (_DTNxeditorEvents_PolygonAddedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PolygonAddedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnInteractStateChanged(object sender, _DTNxeditorEvents_InteractStateChangedEvent e)
		{
			if (_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_InteractStateChangedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnMeasuredLine(object sender, _DTNxeditorEvents_MeasuredLineEvent e)
		{
			if (_DTNxeditorEvents_MeasuredLineEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_MeasuredLineEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnMeasuredRect(object sender, _DTNxeditorEvents_MeasuredRectEvent e)
		{
			if (_DTNxeditorEvents_MeasuredRectEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_MeasuredRectEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// Reaches only PaintEvent subscribers. It neither checks PaintEventWanted nor raises
		/// Control.Paint.
		/// </summary>
		internal void RaiseOnPaintEvent(object sender, _DTNxeditorEvents_PaintEvent e)
		{
			if (_DTNxeditorEvents_PaintEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PaintEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// Runs ZoomRectStarted handlers only and makes no call to the control, unlike
		/// EventoZoomRectStarted.
		/// </summary>
		internal void RaiseOnZoomRectStarted(object sender, System.EventArgs e)
		{
			if (ZoomRectStartedEventHandler_Delegate != null)
			{
				ZoomRectStartedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnThemeWindowOpened(object sender, System.EventArgs e)
		{
			if (ThemeWindowOpenedEventHandler_Delegate != null)
			{
				ThemeWindowOpenedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnThemeWindowClosed(object sender, System.EventArgs e)
		{
			if (ThemeWindowClosedEventHandler_Delegate != null)
			{
				ThemeWindowClosedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnSelectWindowOpened(object sender, System.EventArgs e)
		{
			if (SelectWindowOpenedEventHandler_Delegate != null)
			{
				SelectWindowOpenedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnSelectWindowClosed(object sender, System.EventArgs e)
		{
			if (SelectWindowClosedEventHandler_Delegate != null)
			{
				SelectWindowClosedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnGraphWindowOpened(object sender, System.EventArgs e)
		{
			if (GraphWindowOpenedEventHandler_Delegate != null)
			{
				GraphWindowOpenedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnGraphWindowClosed(object sender, System.EventArgs e)
		{
			if (GraphWindowClosedEventHandler_Delegate != null)
			{
				GraphWindowClosedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnActiveThemeChanged(object sender, _DTNxeditorEvents_ActiveThemeChangedEvent e)
		{
			if (_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_ActiveThemeChangedEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// Like the other RaiseOn methods, it does not consult a Want flag before invoking
		/// subscribers. Here that flag would be WantEventPolygonSplitting.
		/// </summary>
		internal void RaiseOnPolygonSplitting(object sender, _DTNxeditorEvents_PolygonSplittingEvent e)
		{
			if (_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PolygonSplittingEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnPolygonSplitted(object sender, _DTNxeditorEvents_PolygonSplittedEvent e)
		{
			if (_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PolygonSplittedEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// Invokes PolygonsMerging subscribers whether or not WantEventPolygonsMerging is set.
		/// </summary>
		internal void RaiseOnPolygonsMerging(object sender, _DTNxeditorEvents_PolygonsMergingEvent e)
		{
			if (_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PolygonsMergingEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnPolygonsMerged(object sender, _DTNxeditorEvents_PolygonsMergedEvent e)
		{
			if (_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_PolygonsMergedEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnFeatureAttributeEditing(object sender, _DTNxeditorEvents_FeatureAttributeEditingEvent e)
		{
			if (_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_FeatureAttributeEditingEventHandler_Delegate(sender, e);
			}
		}
		internal void RaiseOnGpsFix(object sender, _DTNxeditorEvents_GpsFixEvent e)
		{
			if (_DTNxeditorEvents_GpsFixEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_GpsFixEventHandler_Delegate(sender, e);
			}
		}
		/// <summary>
		/// The last RaiseOn method, with the same null test and in-order invocation as the ones
		/// above it.
		/// </summary>
		internal void RaiseOnGpsPointCaptured(object sender, _DTNxeditorEvents_GpsPointCapturedEvent e)
		{
			if (_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate != null)
			{
				_DTNxeditorEvents_GpsPointCapturedEventHandler_Delegate(sender, e);
			}
		}
	}	
}
