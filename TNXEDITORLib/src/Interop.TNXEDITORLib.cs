/*
 * Declares the managed view of a COM dispatch event interface and one matching delegate type for
 * each of its 31 events. A native editor control raises an event by calling IDispatch::Invoke on a
 * connected sink with a DispId from 1 to 31, and the runtime maps that DispId to the member of
 * _DTNxeditorEvents that declares it. Each delegate repeats its event's parameter list and
 * marshaling, so a sink can hand the arguments to the delegate without converting them. Most
 * events only report values. Those with ref parameters return the values their handlers write to
 * the control.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TNXEDITORLib
{
	/// <summary>
	/// The Guid and ComImport identify this interface to COM, so the Guid must stay equal to the
	/// event interface id in the control's type library or connecting a sink fails.
	/// InterfaceIsIDispatch routes every call through Invoke by DispId and not by vtable slot, so
	/// the order of the methods does not matter.
	/// </summary>
	[ComImport, Guid("110cca64-dd35-11d3-aaff-00a02451ab7c"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DTNxeditorEvents 
	{
		/// <summary>
		/// The methods have no body because the runtime supplies the call through COM. PreserveSig
		/// passes the signature as written, with no HRESULT rewriting into exceptions.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		void CoordinateChange([MarshalAs(UnmanagedType.BStr)] string strX, [MarshalAs(UnmanagedType.BStr)] string strY);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		void MessageChange([MarshalAs(UnmanagedType.BStr)] string strMessage);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(3)]
		void StatusBarChange([MarshalAs(UnmanagedType.BStr)] string StatusBarText);

		/// <summary>
		/// ExtentChange gives the new visible rectangle as xmin, ymin, xmax, ymax, with a scale
		/// factor beside it.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(4)]
		void ExtentChange(double xmin, double ymin, double xmax, double ymax, double ScaleFactor);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(5)]
		void IdentifiedPoint(double x, double y);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(6)]
		void IdentifiedRect(double xmin, double ymin, double xmax, double ymax);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(7)]
		void DrawingFinished();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(8)]
		void DrawingStarted();

		/// <summary>
		/// pX and pY are passed by reference. Whatever the receiver leaves in them is copied back
		/// to the control when the call returns.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(9)]
		void CoordinateAdding(ref double pX, ref double pY);

		/// <summary>
		/// ArcAdded, PointAdded and PolygonAdded use the same four-argument shape: a BSTR theme
		/// name marshaled to a managed string, then three integers.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(10)]
		void ArcAdded([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(11)]
		void PointAdded([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(12)]
		void PolygonAdded([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(13)]
		void InteractStateChanged(int CurrentStatus);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(14)]
		void MeasuredLine(double x1, double y1, double x2, double y2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(15)]
		void MeasuredRect(double xmin, double ymin, double xmax, double ymax);

		/// <summary>
		/// The device context handle and the rectangle arrive as 32-bit integers.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(16)]
		void Paint(int hDC, int x, int y, int width, int height);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(17)]
		void ZoomRectStarted();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(18)]
		void ThemeWindowOpened();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(19)]
		void ThemeWindowClosed();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(20)]
		void SelectWindowOpened();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(21)]
		void SelectWindowClosed();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(22)]
		void GraphWindowOpened();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(23)]
		void GraphWindowClosed();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(24)]
		void ActiveThemeChanged([MarshalAs(UnmanagedType.BStr)] string NewActiveTheme);

		/// <summary>
		/// DoSplit is by reference, so the value the handler leaves in it goes back to the control.
		/// The effect of that value is decided in native code.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(25)]
		void PolygonSplitting([MarshalAs(UnmanagedType.BStr)] string ThemeName, int PolygonID, int PolygonsNumber, ref bool DoSplit);

		/// <summary>
		/// The original polygon id comes first, then an id and an area for each of the two
		/// resulting polygons.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(26)]
		void PolygonSplitted([MarshalAs(UnmanagedType.BStr)] string ThemeName, int PolygonID, int FirstPolygonID, double FirstPolygonArea, int SecondPolygonID, double SecondPolygonArea);

		/// <summary>
		/// DoMerge follows the same by-reference return path as DoSplit in PolygonSplitting.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(27)]
		void PolygonsMerging([MarshalAs(UnmanagedType.BStr)] string ThemeName, int IDFirstPolygon, int IDSecondPolygon, ref bool DoMerge);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(28)]
		void PolygonsMerged([MarshalAs(UnmanagedType.BStr)] string ThemeName, int IDFirstPolygon, int IDSecondPolygon, int IDMergedPolygon, double AreaMergedPolygon);

		/// <summary>
		/// FeatureType is an interop enum declared outside this file. DoCancel is written back to
		/// the control like the other ref flags.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(29)]
		void FeatureAttributeEditing([MarshalAs(UnmanagedType.BStr)] string ThemeName, FeatureType FType, int FeatureID, ref bool DoCancel);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(30)]
		void GpsFix(double x, double y, double Z, double Speed, double Heading);

		/// <summary>
		/// Time is a System.DateTime. COM interop marshals it by default as an OLE Automation DATE,
		/// so the value crosses the boundary as a DATE.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(31)]
		void GpsPointCaptured([MarshalAs(UnmanagedType.BStr)] string ThemeName, FeatureType FType, int FeatureID, double x, double y, double Z, double Speed, double Heading, DateTime Time);
	}

	/// <summary>
	/// ComVisible(false) keeps the delegate types out of any COM export. They serve only as managed
	/// handler types for the events above.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_CoordinateChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string strX, [MarshalAs(UnmanagedType.BStr)] string strY);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_MessageChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string strMessage);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_StatusBarChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string StatusBarText);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ExtentChangeEventHandler(double xmin, double ymin, double xmax, double ymax, double ScaleFactor);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_IdentifiedPointEventHandler(double x, double y);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_IdentifiedRectEventHandler(double xmin, double ymin, double xmax, double ymax);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_DrawingFinishedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_DrawingStartedEventHandler();

	/// <summary>
	/// A handler for this delegate must declare both parameters with ref. With several subscribers,
	/// each one receives the same variables in invocation order, so later handlers see the values
	/// that earlier ones wrote.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_CoordinateAddingEventHandler(ref double pX, ref double pY);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ArcAddedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PointAddedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PolygonAddedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int FeatureCode, int FeaturePos, int FeatureID);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_InteractStateChangedEventHandler(int CurrentStatus);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_MeasuredLineEventHandler(double x1, double y1, double x2, double y2);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_MeasuredRectEventHandler(double xmin, double ymin, double xmax, double ymax);

	/// <summary>
	/// The signature must match Paint in the interface exactly, including the integer hDC, so
	/// arguments pass through without conversion.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PaintEventHandler(int hDC, int x, int y, int width, int height);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ZoomRectStartedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ThemeWindowOpenedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ThemeWindowClosedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_SelectWindowOpenedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_SelectWindowClosedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_GraphWindowOpenedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_GraphWindowClosedEventHandler();

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_ActiveThemeChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string NewActiveTheme);

	/// <summary>
	/// A multicast delegate calls each subscriber with the same DoSplit variable. For example, if
	/// one handler sets it to false and a later one sets it to true, true is the value that reaches
	/// the control.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PolygonSplittingEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int PolygonID, int PolygonsNumber, ref bool DoSplit);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PolygonSplittedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int PolygonID, int FirstPolygonID, double FirstPolygonArea, int SecondPolygonID, double SecondPolygonArea);

	/// <summary>
	/// DoMerge follows the same multicast rule: the last handler to write it decides the value that
	/// goes back.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PolygonsMergingEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int IDFirstPolygon, int IDSecondPolygon, ref bool DoMerge);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_PolygonsMergedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, int IDFirstPolygon, int IDSecondPolygon, int IDMergedPolygon, double AreaMergedPolygon);

	/// <summary>
	/// DoCancel also follows the shared-reference rule, and FType keeps the enum type used in the
	/// interface.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_FeatureAttributeEditingEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, FeatureType FType, int FeatureID, ref bool DoCancel);

	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_GpsFixEventHandler(double x, double y, double Z, double Speed, double Heading);

	/// <summary>
	/// The nine parameters follow the order of GpsPointCaptured in the interface. A sink must pass
	/// them in that order, because the five doubles after FeatureID have the same type and an
	/// exchange between them would still compile.
	/// </summary>
	[   ComVisible(false)]
	public delegate void _DTNxeditorEvents_GpsPointCapturedEventHandler([MarshalAs(UnmanagedType.BStr)] string ThemeName, FeatureType FType, int FeatureID, double x, double y, double Z, double Speed, double Heading, DateTime Time);
}
