/*
 * Wraps a COM editor control so .NET code can set its options, call its actions and receive its
 * events, while the COM object registered under the class GUID supplies every body at run time.
 * Creating the class with new makes the runtime create that COM object, and each member call is
 * forwarded to it by DispId. DispIds 1 to 27 are settings, 28 to 66 and -552 are actions, and the
 * events reach handlers through the source interface named in ComSourceInterfaces. No managed
 * state is kept, so each get, set or call crosses into the control.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TNXEDITORLib
{
	/// <summary>
	/// With no class interface generated, callers reach the members only through _DTNxeditor and
	/// the event interface; the COM coclass supplies every body.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("110CCA65-DD35-11D3-AAFF-00A02451AB7C")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate|TypeLibTypeFlags.FControl)]
	[ComSourceInterfaces("TNXEDITORLib._DTNxeditorEvents\0\0")]
	[ComImport]
	public class TNxeditorClass : _DTNxeditor, TNxeditor, _DTNxeditorEvents_Event
	{
		/// <summary>
		/// There is no backing field, so every read and every write of this string is a separate
		/// call into the control and nothing is cached on the managed side.
		/// </summary>
		[DispId(1)]
		public virtual extern string CryptingPassword { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// OLE_COLOR is a 32-bit value, and plain RGB colours use the COLORREF layout 0x00BBGGRR,
		/// so pure red is 0x000000FF and pure blue is 0x00FF0000.
		/// </summary>
		[DispId(2)]
		[ComAliasName("stdole.OLE_COLOR")] public virtual extern uint OverviewRectColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// The overview rectangle settings at DispIds 2 to 4 sit next to the actions
		/// OverviewRectAllProject and OverviewRectCoords, DispIds 33 and 34, which also work on the
		/// overview rectangle.
		/// </summary>
		[DispId(3)]
		public virtual extern int OverviewRectWidth { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(4)]
		public virtual extern bool OverviewRectActive { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(5)]
		public virtual extern bool Redraw { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// The flags at DispIds 6 to 11 are separate dispatch properties, one for each mouse
		/// action, so setting one does not change the others in this wrapper.
		/// </summary>
		[DispId(6)]
		public virtual extern bool EnableLButtonDown { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(7)]
		public virtual extern bool EnableLButtonUp { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(8)]
		public virtual extern bool EnableMouseMove { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(9)]
		public virtual extern bool EnableRButtonDown { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(10)]
		public virtual extern bool EnableRButtonUp { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(11)]
		public virtual extern bool EnableLButtonDblClk { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// The flags at DispIds 12 to 14 have names that match the Paint, PolygonSplitting and
		/// PolygonsMerging events below; any link between a flag and its event lies in the control,
		/// not in this class.
		/// </summary>
		[DispId(12)]
		public virtual extern bool PaintEventWanted { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(13)]
		public virtual extern bool WantEventPolygonSplitting { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(14)]
		public virtual extern bool WantEventPolygonsMerging { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// The flags at DispIds 15 to 18 are four independent bools, and nothing in this class
		/// stops more than one of them from being true at the same time.
		/// </summary>
		[DispId(15)]
		public virtual extern bool MultiWindowIsSubwindow1 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(16)]
		public virtual extern bool MultiWindowIsSubwindow2 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(17)]
		public virtual extern bool MultiWindowIsSubwindow3 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(18)]
		public virtual extern bool MultiWindowIsMain { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(19)]
		public virtual extern int MultiWindowView { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(20)]
		public virtual extern int MultiWindowDocument { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// There are six SyncMode settings, one for each direction between the main window and
		/// subwindows 1 to 3, so Main1 and 1Main are set separately.
		/// </summary>
		[DispId(21)]
		public virtual extern SyncMode MultiWindowSyncModeMain1 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(22)]
		public virtual extern SyncMode MultiWindowSyncModeMain2 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(23)]
		public virtual extern SyncMode MultiWindowSyncModeMain3 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(24)]
		public virtual extern SyncMode MultiWindowSyncMode1Main { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(25)]
		public virtual extern SyncMode MultiWindowSyncMode2Main { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		[DispId(26)]
		public virtual extern SyncMode MultiWindowSyncMode3Main { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// This factor is a double, so unlike the integer corners of MultiWindowLoadRasterEx it can
		/// carry a fraction.
		/// </summary>
		[DispId(27)]
		public virtual extern double MultiWindowRasterConvertFactor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
		/// <summary>
		/// Each DispId must match the dispatch table of the control's type library, since calls are
		/// routed by number and not by name.
		/// </summary>
		[DispId(28)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool LoadProject([MarshalAs(UnmanagedType.BStr)] string strPathProject);
		/// <summary>
		/// The command is sent as text and only a bool comes back, so callers see success or
		/// failure but no other output; TNLrequest is the member that returns text.
		/// </summary>
		[DispId(29)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool TNLexecute([MarshalAs(UnmanagedType.BStr)] string Command);
		/// <summary>
		/// A null BSTR from the control arrives as a null string, so callers should check for null
		/// as well as for empty text.
		/// </summary>
		[DispId(30)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string TNLrequest([MarshalAs(UnmanagedType.BStr)] string Request);
		/// <summary>
		/// DoCommand picks the command by its text and DoCommandID by a number; both are void, so
		/// neither tells the caller whether the command ran.
		/// </summary>
		[DispId(31)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void DoCommand([MarshalAs(UnmanagedType.BStr)] string strMenuItem);
		[DispId(32)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void DoCommandID(int nID);
		[DispId(33)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void OverviewRectAllProject();
		/// <summary>
		/// The arguments pass by position, so a call with 0, 0, 100, 50 sets xmin 0, ymin 0, xmax
		/// 100 and ymax 50; this wrapper does not check that each min is below its max.
		/// </summary>
		[DispId(34)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void OverviewRectCoords(double xmin, double ymin, double xmax, double ymax);
		/// <summary>
		/// Although the name matches a Win32 function, this is a dispatch call to the control at
		/// DispId 35 and not a platform call.
		/// </summary>
		[DispId(35)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void ReleaseCapture();
		/// <summary>
		/// The four flags are passed as int, not bool, so callers should send 0 or 1 to match the
		/// COM signature.
		/// </summary>
		[DispId(36)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool LoadProjectEx([MarshalAs(UnmanagedType.BStr)] string strPathProject, int bApplicationFlagRedraw, int bExtentAll, int bOverviewRectActive, int bDoRefresh);
		/// <summary>
		/// As with LoadProject, the result is a plain bool that the caller has to check.
		/// </summary>
		[DispId(37)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool NewProject();
		/// <summary>
		/// Test, TestDevEl and TestDevEl2 take no arguments and return only a bool.
		/// </summary>
		[DispId(38)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool Test();
		[DispId(39)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void SetCustomCursor(int CursorID);
		/// <summary>
		/// The area is given as an origin and a size, not as two corners, so x 10, y 20, width 30
		/// and height 40 end at x 40 and y 60.
		/// </summary>
		[DispId(40)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void Invalidate(int x, int y, int width, int height);
		/// <summary>
		/// This entry is listed out of numeric order, with DispId 43 placed before 41 and 42; only
		/// the number decides which method is called.
		/// </summary>
		[DispId(43)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void EventoZoomRectStarted();
		/// <summary>
		/// TestDevEl and TestDevEl2 keep DispIds 41 and 42 even though they are listed after DispId
		/// 43.
		/// </summary>
		[DispId(41)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool TestDevEl();
		[DispId(42)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool TestDevEl2();
		/// <summary>
		/// Each numbered slot takes another control as an IDispatch object, and a COM object is
		/// expected rather than a plain .NET object.
		/// </summary>
		[DispId(44)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowConnectControl1([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		/// <summary>
		/// The slot is chosen by the method name and not by a parameter, so there is one method for
		/// each slot.
		/// </summary>
		[DispId(45)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowConnectControl2([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		[DispId(46)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowConnectControl3([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		/// <summary>
		/// The main window is connected through its own method, separate from the three numbered
		/// slots, and is released by MultiWindowDisconnectMain.
		/// </summary>
		[DispId(47)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowConnectMain([MarshalAs(UnmanagedType.IDispatch)] object pMain);
		[DispId(48)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowInvalidateControl();
		/// <summary>
		/// Only the theme name is passed here, while MultiWindowLoadRasterEx also takes a file path
		/// and corner values.
		/// </summary>
		[DispId(49)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowLoadRaster([MarshalAs(UnmanagedType.BStr)] string ThemeName);
		/// <summary>
		/// The four corner values are integers, so fractional raster coordinates cannot be passed
		/// through this call.
		/// </summary>
		[DispId(50)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowLoadRasterEx([MarshalAs(UnmanagedType.BStr)] string ThemeName, [MarshalAs(UnmanagedType.BStr)] string RasterFilePath, int ULX, int ULY, int LRX, int LRY);
		/// <summary>
		/// The Disconnect methods take no argument and release the slot named in the method.
		/// </summary>
		[DispId(51)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowDisconnectControl1();
		[DispId(52)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowDisconnectControl2();
		[DispId(53)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowDisconnectControl3();
		[DispId(54)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowDisconnectMain();
		/// <summary>
		/// MultiWindowSyncMain, MultiWindowSyncControlled and MultiWindowSync are separate sync
		/// calls; only MultiWindowSync takes a flag to force the sync.
		/// </summary>
		[DispId(55)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowSyncMain();
		/// <summary>
		/// The subwindow number is an int and this wrapper does not limit it to 1, 2 or 3.
		/// </summary>
		[DispId(56)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowSyncControlled(int OrigSubwindowNumber);
		[DispId(57)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowSync(bool doForceSync);
		/// <summary>
		/// This call takes no arguments, so any raster coordinates it uses must already be held by
		/// the control.
		/// </summary>
		[DispId(58)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowRasterCoordSetup();
		[DispId(59)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowUnloadRaster();
		/// <summary>
		/// A false result reports failure, and no exception is raised for it.
		/// </summary>
		[DispId(60)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool MultiWindowSaveState([MarshalAs(UnmanagedType.BStr)] string ProjectPath);
		/// <summary>
		/// This is the load side of MultiWindowSaveState, with the same path argument and the same
		/// bool result.
		/// </summary>
		[DispId(61)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool MultiWindowLoadState([MarshalAs(UnmanagedType.BStr)] string ProjectPath);
		/// <summary>
		/// ZoomBack and ZoomForward are void, so a step taken when no history exists gives the
		/// caller no result to check.
		/// </summary>
		[DispId(62)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void ZoomBack();
		[DispId(63)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void ZoomForward();
		[DispId(64)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool ZoomBackIsValid();
		[DispId(65)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern bool ZoomForwardIsValid();
		/// <summary>
		/// This call takes no arguments and clears the zoom history that ZoomBack and ZoomForward
		/// step through.
		/// </summary>
		[DispId(66)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void MultiWindowZoomHistoryReset();
		/// <summary>
		/// The negative DispId is the standard dispatch number for an About box, so containers can
		/// find it without this library.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		public virtual extern void AboutBox();
		/// <summary>
		/// Adding a handler makes the runtime set up a COM connection to the control's
		/// _DTNxeditorEvents source, and removing it ends that connection, so handlers should be
		/// removed when no longer needed.
		/// </summary>
		public virtual extern event _DTNxeditorEvents_CoordinateChangeEventHandler CoordinateChange;
		public virtual extern event _DTNxeditorEvents_MessageChangeEventHandler MessageChange;
		public virtual extern event _DTNxeditorEvents_StatusBarChangeEventHandler StatusBarChange;
		public virtual extern event _DTNxeditorEvents_ExtentChangeEventHandler ExtentChange;
		public virtual extern event _DTNxeditorEvents_IdentifiedPointEventHandler IdentifiedPoint;
		public virtual extern event _DTNxeditorEvents_IdentifiedRectEventHandler IdentifiedRect;
		public virtual extern event _DTNxeditorEvents_DrawingFinishedEventHandler DrawingFinished;
		public virtual extern event _DTNxeditorEvents_DrawingStartedEventHandler DrawingStarted;
		public virtual extern event _DTNxeditorEvents_CoordinateAddingEventHandler CoordinateAdding;
		public virtual extern event _DTNxeditorEvents_ArcAddedEventHandler ArcAdded;
		public virtual extern event _DTNxeditorEvents_PointAddedEventHandler PointAdded;
		public virtual extern event _DTNxeditorEvents_PolygonAddedEventHandler PolygonAdded;
		public virtual extern event _DTNxeditorEvents_InteractStateChangedEventHandler InteractStateChanged;
		public virtual extern event _DTNxeditorEvents_MeasuredLineEventHandler MeasuredLine;
		public virtual extern event _DTNxeditorEvents_MeasuredRectEventHandler MeasuredRect;
		/// <summary>
		/// Compare this event with the PaintEventWanted property.
		/// </summary>
		public virtual extern event _DTNxeditorEvents_PaintEventHandler Paint;
		/// <summary>
		/// This event is raised by the control, while EventoZoomRectStarted, DispId 43, is a method
		/// the caller invokes on the control.
		/// </summary>
		public virtual extern event _DTNxeditorEvents_ZoomRectStartedEventHandler ZoomRectStarted;
		public virtual extern event _DTNxeditorEvents_ThemeWindowOpenedEventHandler ThemeWindowOpened;
		public virtual extern event _DTNxeditorEvents_ThemeWindowClosedEventHandler ThemeWindowClosed;
		public virtual extern event _DTNxeditorEvents_SelectWindowOpenedEventHandler SelectWindowOpened;
		public virtual extern event _DTNxeditorEvents_SelectWindowClosedEventHandler SelectWindowClosed;
		public virtual extern event _DTNxeditorEvents_GraphWindowOpenedEventHandler GraphWindowOpened;
		public virtual extern event _DTNxeditorEvents_GraphWindowClosedEventHandler GraphWindowClosed;
		public virtual extern event _DTNxeditorEvents_ActiveThemeChangedEventHandler ActiveThemeChanged;
		/// <summary>
		/// The polygon events come in pairs, one named for the step in progress and one for the
		/// finished step, for both splitting and merging.
		/// </summary>
		public virtual extern event _DTNxeditorEvents_PolygonSplittingEventHandler PolygonSplitting;
		public virtual extern event _DTNxeditorEvents_PolygonSplittedEventHandler PolygonSplitted;
		public virtual extern event _DTNxeditorEvents_PolygonsMergingEventHandler PolygonsMerging;
		public virtual extern event _DTNxeditorEvents_PolygonsMergedEventHandler PolygonsMerged;
		public virtual extern event _DTNxeditorEvents_FeatureAttributeEditingEventHandler FeatureAttributeEditing;
		/// <summary>
		/// GpsFix and GpsPointCaptured are the last two members, and like every event here their
		/// handler types come from the delegate types named in the declarations.
		/// </summary>
		public virtual extern event _DTNxeditorEvents_GpsFixEventHandler GpsFix;
		public virtual extern event _DTNxeditorEvents_GpsPointCapturedEventHandler GpsPointCaptured;
	}
}
