/*
 * Declares the IDispatch interface of a COM editor control so managed code can drive it
 * late-bound. Each property and method is reached through IDispatch by its DispId, not by vtable
 * slot, so the order of members here has no effect, but every DispId must match the control's.
 * Strings cross as BSTRs, and the controls handed to the MultiWindow connect methods cross as
 * IDispatch pointers. The MultiWindow members connect up to three subwindow controls and one main
 * control, set a SyncMode for each pairing of the main control with a subwindow, load rasters and
 * save or restore state by project path.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TNXEDITORLib
{
	/// <summary>
	/// ComImport with the Guid below makes this a COM-defined type; the Guid is the interface ID
	/// asked for when a COM object is cast to this interface, so changing it breaks the cast.
	/// FHidden flags the interface as hidden in type library browsers.
	/// </summary>
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("110CCA63-DD35-11D3-AAFF-00A02451AB7C")]
	[TypeLibType(TypeLibTypeFlags.FHidden|TypeLibTypeFlags.FDispatchable)]
	public interface _DTNxeditor
	{
		/// <summary>
		/// Properties use DispIds 1 to 27 and are read and written as IDispatch property get and
		/// put calls; the methods start at DispId 28.
		/// </summary>
		[DispId(1)]
		string CryptingPassword { get; set; }
		[DispId(2)]
		[ComAliasName("stdole.OLE_COLOR")] uint OverviewRectColor { get; set; }
		[DispId(3)]
		int OverviewRectWidth { get; set; }
		[DispId(4)]
		bool OverviewRectActive { get; set; }
		[DispId(5)]
		bool Redraw { get; set; }
		[DispId(6)]
		bool EnableLButtonDown { get; set; }
		[DispId(7)]
		bool EnableLButtonUp { get; set; }
		[DispId(8)]
		bool EnableMouseMove { get; set; }
		[DispId(9)]
		bool EnableRButtonDown { get; set; }
		[DispId(10)]
		bool EnableRButtonUp { get; set; }
		[DispId(11)]
		bool EnableLButtonDblClk { get; set; }
		[DispId(12)]
		bool PaintEventWanted { get; set; }
		[DispId(13)]
		bool WantEventPolygonSplitting { get; set; }
		[DispId(14)]
		bool WantEventPolygonsMerging { get; set; }
		[DispId(15)]
		bool MultiWindowIsSubwindow1 { get; set; }
		[DispId(16)]
		bool MultiWindowIsSubwindow2 { get; set; }
		[DispId(17)]
		bool MultiWindowIsSubwindow3 { get; set; }
		[DispId(18)]
		bool MultiWindowIsMain { get; set; }
		[DispId(19)]
		int MultiWindowView { get; set; }
		[DispId(20)]
		int MultiWindowDocument { get; set; }
		/// <summary>
		/// The six SyncMode properties take the values of the SyncMode enum, where 0 is
		/// SYNCMODE_NONE and 5 is SYNCMODE_ALL.
		/// </summary>
		[DispId(21)]
		SyncMode MultiWindowSyncModeMain1 { get; set; }
		[DispId(22)]
		SyncMode MultiWindowSyncModeMain2 { get; set; }
		[DispId(23)]
		SyncMode MultiWindowSyncModeMain3 { get; set; }
		[DispId(24)]
		SyncMode MultiWindowSyncMode1Main { get; set; }
		[DispId(25)]
		SyncMode MultiWindowSyncMode2Main { get; set; }
		[DispId(26)]
		SyncMode MultiWindowSyncMode3Main { get; set; }
		[DispId(27)]
		double MultiWindowRasterConvertFactor { get; set; }
		/// <summary>
		/// The project path is marshalled as a BSTR, and the control reports the outcome as a bool.
		/// </summary>
		[DispId(28)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool LoadProject([MarshalAs(UnmanagedType.BStr)] string strPathProject);
		[DispId(29)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool TNLexecute([MarshalAs(UnmanagedType.BStr)] string Command);
		[DispId(30)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string TNLrequest([MarshalAs(UnmanagedType.BStr)] string Request);
		[DispId(31)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void DoCommand([MarshalAs(UnmanagedType.BStr)] string strMenuItem);
		[DispId(32)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void DoCommandID(int nID);
		[DispId(33)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void OverviewRectAllProject();
		[DispId(34)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void OverviewRectCoords(double xmin, double ymin, double xmax, double ymax);
		[DispId(35)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void ReleaseCapture();
		/// <summary>
		/// The four trailing options are declared as int rather than bool, so callers pass them as
		/// integers.
		/// </summary>
		[DispId(36)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool LoadProjectEx([MarshalAs(UnmanagedType.BStr)] string strPathProject, int bApplicationFlagRedraw, int bExtentAll, int bOverviewRectActive, int bDoRefresh);
		[DispId(37)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool NewProject();
		[DispId(38)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool Test();
		[DispId(39)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void SetCustomCursor(int CursorID);
		[DispId(40)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void Invalidate(int x, int y, int width, int height);
		/// <summary>
		/// DispId 43 appears before 41 and 42; because calls go through IDispatch by id, this
		/// placement changes nothing.
		/// </summary>
		[DispId(43)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void EventoZoomRectStarted();
		[DispId(41)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool TestDevEl();
		[DispId(42)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool TestDevEl2();
		/// <summary>
		/// The argument is marshalled as an IDispatch pointer, so it must be a COM object such as
		/// another instance of this control; DispIds 51 to 54 are the matching disconnect calls.
		/// </summary>
		[DispId(44)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowConnectControl1([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		[DispId(45)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowConnectControl2([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		[DispId(46)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowConnectControl3([MarshalAs(UnmanagedType.IDispatch)] object pControl);
		[DispId(47)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowConnectMain([MarshalAs(UnmanagedType.IDispatch)] object pMain);
		[DispId(48)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowInvalidateControl();
		[DispId(49)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowLoadRaster([MarshalAs(UnmanagedType.BStr)] string ThemeName);
		/// <summary>
		/// Takes a theme name, a raster file path and four int corner values named ULX, ULY, LRX
		/// and LRY.
		/// </summary>
		[DispId(50)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowLoadRasterEx([MarshalAs(UnmanagedType.BStr)] string ThemeName, [MarshalAs(UnmanagedType.BStr)] string RasterFilePath, int ULX, int ULY, int LRX, int LRY);
		[DispId(51)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowDisconnectControl1();
		[DispId(52)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowDisconnectControl2();
		[DispId(53)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowDisconnectControl3();
		[DispId(54)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowDisconnectMain();
		[DispId(55)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowSyncMain();
		[DispId(56)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowSyncControlled(int OrigSubwindowNumber);
		[DispId(57)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowSync(bool doForceSync);
		[DispId(58)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowRasterCoordSetup();
		[DispId(59)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowUnloadRaster();
		/// <summary>
		/// MultiWindowSaveState and MultiWindowLoadState both take a project path and return a bool
		/// result from the control.
		/// </summary>
		[DispId(60)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool MultiWindowSaveState([MarshalAs(UnmanagedType.BStr)] string ProjectPath);
		[DispId(61)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool MultiWindowLoadState([MarshalAs(UnmanagedType.BStr)] string ProjectPath);
		/// <summary>
		/// ZoomBack and ZoomForward pair with ZoomBackIsValid and ZoomForwardIsValid at DispIds 64
		/// and 65, and MultiWindowZoomHistoryReset has DispId 66.
		/// </summary>
		[DispId(62)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void ZoomBack();
		[DispId(63)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void ZoomForward();
		[DispId(64)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool ZoomBackIsValid();
		[DispId(65)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		bool ZoomForwardIsValid();
		[DispId(66)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void MultiWindowZoomHistoryReset();
		/// <summary>
		/// -552 is the standard DISPID_ABOUTBOX id that ActiveX containers invoke to show a
		/// control's About box.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.InternalCall|MethodImplOptions.PreserveSig)]
		void AboutBox();
	}
}
