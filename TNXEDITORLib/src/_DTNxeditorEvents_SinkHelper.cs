/*
 * Receives the editor's event calls through the _DTNxeditorEvents interface and hands each one to
 * the public delegate field of the matching name, so a caller subscribes to an event by storing a
 * handler in that field. Every method tests its field for null first, so an event with no stored
 * handler does nothing. Arguments pass through unchanged and in the order received. Ref parameters
 * let a handler's changes, such as a Cancel flag or adjusted coordinates, flow back to whatever
 * invoked the method. The only state is the delegate fields and m_dwCookie.
 */
namespace TNXEDITORLib
{
	/// <summary>
	/// FHidden marks the type as hidden in the type library, and ClassInterfaceType.None stops a
	/// class interface from being generated, so COM sees this object only through the
	/// _DTNxeditorEvents interface it implements.
	/// </summary>
	[global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
	public sealed class _DTNxeditorEvents_SinkHelper
		: global::TNXEDITORLib._DTNxeditorEvents
	{
		/// <summary>
		/// Each delegate field starts null and pairs with one interface method below. A field may
		/// hold a combined multicast delegate. In that case every handler runs in subscription
		/// order, and an exception thrown by one handler skips the rest and propagates to the code
		/// that raised the event.
		/// </summary>
		public global::TNXEDITORLib._DTNxeditorEvents_CoordinateChangeEventHandler @m_CoordinateChangeDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_MessageChangeEventHandler @m_MessageChangeDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_StatusBarChangeEventHandler @m_StatusBarChangeDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ExtentChangeEventHandler @m_ExtentChangeDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_IdentifiedPointEventHandler @m_IdentifiedPointDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_IdentifiedRectEventHandler @m_IdentifiedRectDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_DrawingFinishedEventHandler @m_DrawingFinishedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_DrawingStartedEventHandler @m_DrawingStartedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_CoordinateAddingEventHandler @m_CoordinateAddingDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ArcAddedEventHandler @m_ArcAddedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PointAddedEventHandler @m_PointAddedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PolygonAddedEventHandler @m_PolygonAddedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_InteractStateChangedEventHandler @m_InteractStateChangedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_MeasuredLineEventHandler @m_MeasuredLineDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_MeasuredRectEventHandler @m_MeasuredRectDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PaintEventHandler @m_PaintDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ZoomRectStartedEventHandler @m_ZoomRectStartedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ThemeWindowOpenedEventHandler @m_ThemeWindowOpenedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ThemeWindowClosedEventHandler @m_ThemeWindowClosedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_SelectWindowOpenedEventHandler @m_SelectWindowOpenedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_SelectWindowClosedEventHandler @m_SelectWindowClosedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_GraphWindowOpenedEventHandler @m_GraphWindowOpenedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_GraphWindowClosedEventHandler @m_GraphWindowClosedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_ActiveThemeChangedEventHandler @m_ActiveThemeChangedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PolygonSplittingEventHandler @m_PolygonSplittingDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PolygonSplittedEventHandler @m_PolygonSplittedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PolygonsMergingEventHandler @m_PolygonsMergingDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_PolygonsMergedEventHandler @m_PolygonsMergedDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_FeatureAttributeEditingEventHandler @m_FeatureAttributeEditingDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_GpsFixEventHandler @m_GpsFixDelegate = null;
		public global::TNXEDITORLib._DTNxeditorEvents_GpsPointCapturedEventHandler @m_GpsPointCapturedDelegate = null;
		/// <summary>
		/// An int that starts at 0. None of the event methods in this class read or change it.
		/// </summary>
		public int @m_dwCookie = 0;

		public void CoordinateChange(string @strX,string @strY)
		{
			// The null test keeps an unsubscribed event from throwing a NullReferenceException.
			// Every method below repeats the same check-then-invoke pattern.
			if (@m_CoordinateChangeDelegate != null)
				@m_CoordinateChangeDelegate(@strX, @strY);
		}

		public void MessageChange(string @strMessage)
		{
			if (@m_MessageChangeDelegate != null)
				@m_MessageChangeDelegate(@strMessage);
		}

		public void StatusBarChange(string @strMessage)
		{
			if (@m_StatusBarChangeDelegate != null)
				@m_StatusBarChangeDelegate(@strMessage);
		}

		/// <summary>
		/// The scale value travels with the four extent bounds and is not derived from them here.
		/// The handler receives exactly what the caller passed.
		/// </summary>
		public void ExtentChange(double @xMin,double @yMin,double @xMax,double @yMax,double @scale)
		{
			if (@m_ExtentChangeDelegate != null)
				@m_ExtentChangeDelegate(@xMin, @yMin, @xMax, @yMax, @scale);
		}

		public void IdentifiedPoint(double @x,double @y)
		{
			if (@m_IdentifiedPointDelegate != null)
				@m_IdentifiedPointDelegate(@x, @y);
		}

		public void IdentifiedRect(double @xMin,double @yMin,double @xMax,double @yMax)
		{
			if (@m_IdentifiedRectDelegate != null)
				@m_IdentifiedRectDelegate(@xMin, @yMin, @xMax, @yMax);
		}

		public void DrawingFinished()
		{
			if (@m_DrawingFinishedDelegate != null)
				@m_DrawingFinishedDelegate();
		}

		public void DrawingStarted()
		{
			if (@m_DrawingStartedDelegate != null)
				@m_DrawingStartedDelegate();
		}

		/// <summary>
		/// X and Y are passed by reference, so a handler can replace the coordinate before the
		/// caller uses it. For example, a handler could round X from 10.37 to 10.0, and the caller
		/// reads back 10.0. With no handler, both values stay as they came in. With several chained
		/// handlers, each one sees the values the previous handler left.
		/// </summary>
		public void CoordinateAdding(ref double @X,ref double @Y)
		{
			if (@m_CoordinateAddingDelegate != null)
				@m_CoordinateAddingDelegate(ref @X, ref @Y);
		}

		/// <summary>
		/// ArcAdded, PointAdded and PolygonAdded share the same four-argument shape, but each
		/// forwards only to its own field. A handler stored for one of them never fires for the
		/// others.
		/// </summary>
		public void ArcAdded(string @sTheme,int @lIndex,int @nPointCount,int @nPartCount)
		{
			if (@m_ArcAddedDelegate != null)
				@m_ArcAddedDelegate(@sTheme, @lIndex, @nPointCount, @nPartCount);
		}

		public void PointAdded(string @sTheme,int @lIndex,int @nPointCount,int @nPartCount)
		{
			if (@m_PointAddedDelegate != null)
				@m_PointAddedDelegate(@sTheme, @lIndex, @nPointCount, @nPartCount);
		}

		public void PolygonAdded(string @sTheme,int @lIndex,int @nPointCount,int @nPartCount)
		{
			if (@m_PolygonAddedDelegate != null)
				@m_PolygonAddedDelegate(@sTheme, @lIndex, @nPointCount, @nPartCount);
		}

		public void InteractStateChanged(int @nNewState)
		{
			if (@m_InteractStateChangedDelegate != null)
				@m_InteractStateChangedDelegate(@nNewState);
		}

		public void MeasuredLine(double @xMin,double @yMin,double @xMax,double @yMax)
		{
			if (@m_MeasuredLineDelegate != null)
				@m_MeasuredLineDelegate(@xMin, @yMin, @xMax, @yMax);
		}

		public void MeasuredRect(double @xMin,double @yMin,double @xMax,double @yMax)
		{
			if (@m_MeasuredRectDelegate != null)
				@m_MeasuredRectDelegate(@xMin, @yMin, @xMax, @yMax);
		}

		/// <summary>
		/// The device context arrives as a 32-bit int and is forwarded unchanged along with the
		/// integer bounds. Nothing here converts or checks it.
		/// </summary>
		public void Paint(int @hDC,int @xMin,int @yMin,int @xMax,int @yMax)
		{
			if (@m_PaintDelegate != null)
				@m_PaintDelegate(@hDC, @xMin, @yMin, @xMax, @yMax);
		}

		public void ZoomRectStarted()
		{
			if (@m_ZoomRectStartedDelegate != null)
				@m_ZoomRectStartedDelegate();
		}

		public void ThemeWindowOpened()
		{
			if (@m_ThemeWindowOpenedDelegate != null)
				@m_ThemeWindowOpenedDelegate();
		}

		public void ThemeWindowClosed()
		{
			if (@m_ThemeWindowClosedDelegate != null)
				@m_ThemeWindowClosedDelegate();
		}

		public void SelectWindowOpened()
		{
			if (@m_SelectWindowOpenedDelegate != null)
				@m_SelectWindowOpenedDelegate();
		}

		public void SelectWindowClosed()
		{
			if (@m_SelectWindowClosedDelegate != null)
				@m_SelectWindowClosedDelegate();
		}

		public void GraphWindowOpened()
		{
			if (@m_GraphWindowOpenedDelegate != null)
				@m_GraphWindowOpenedDelegate();
		}

		public void GraphWindowClosed()
		{
			if (@m_GraphWindowClosedDelegate != null)
				@m_GraphWindowClosedDelegate();
		}

		public void ActiveThemeChanged(string @sNewTheme)
		{
			if (@m_ActiveThemeChangedDelegate != null)
				@m_ActiveThemeChangedDelegate(@sNewTheme);
		}

		/// <summary>
		/// Cancel is a ref bool, so the value a handler leaves in it is what the caller reads back
		/// after this method returns. With no handler, Cancel keeps the value that was passed in.
		/// With chained handlers, the last one to write it decides the result.
		/// </summary>
		public void PolygonSplitting(string @ThemeName,int @Index,int @Count,ref bool @Cancel)
		{
			if (@m_PolygonSplittingDelegate != null)
				@m_PolygonSplittingDelegate(@ThemeName, @Index, @Count, ref @Cancel);
		}

		/// <summary>
		/// The six arguments are forwarded in the same order as received, so a handler must follow
		/// this parameter order to pair each index with its area.
		/// </summary>
		public void PolygonSplitted(string @ThemeName,int @Index1,int @Index2,double @Area1,int @Index3,double @Area3)
		{
			if (@m_PolygonSplittedDelegate != null)
				@m_PolygonSplittedDelegate(@ThemeName, @Index1, @Index2, @Area1, @Index3, @Area3);
		}

		/// <summary>
		/// Cancel behaves the same way here as in PolygonSplitting: the last handler's value is
		/// returned to the caller, and the incoming value is kept when no handler is set.
		/// </summary>
		public void PolygonsMerging(string @ThemeName,int @FIndex,int @TIndex,ref bool @Cancel)
		{
			if (@m_PolygonsMergingDelegate != null)
				@m_PolygonsMergingDelegate(@ThemeName, @FIndex, @TIndex, ref @Cancel);
		}

		public void PolygonsMerged(string @ThemeName,int @FIndex,int @TIndex,int @OutIndex,double @Area)
		{
			if (@m_PolygonsMergedDelegate != null)
				@m_PolygonsMergedDelegate(@ThemeName, @FIndex, @TIndex, @OutIndex, @Area);
		}

		/// <summary>
		/// featureType is forwarded alongside the index, and Cancel again flows back to the caller
		/// by reference.
		/// </summary>
		public void FeatureAttributeEditing(string @ThemeName,global::TNXEDITORLib.FeatureType @featureType,int @Index,ref bool @Cancel)
		{
			if (@m_FeatureAttributeEditingDelegate != null)
				@m_FeatureAttributeEditingDelegate(@ThemeName, @featureType, @Index, ref @Cancel);
		}

		public void GpsFix(double @Latitude,double @Longitude,double @Altitude,double @Accuracy,double @SpeedKm)
		{
			if (@m_GpsFixDelegate != null)
				@m_GpsFixDelegate(@Latitude, @Longitude, @Altitude, @Accuracy, @SpeedKm);
		}

		/// <summary>
		/// All nine values, including CaptureTime, go to the handler unchanged and in this order.
		/// The handler's signature must match this parameter list exactly.
		/// </summary>
		public void GpsPointCaptured(string @ThemeName,global::TNXEDITORLib.FeatureType @featureType,int @Index,double @Latitude,double @Longitude,double @Altitude,double @Accuracy,double @SpeedKm,System.DateTime @CaptureTime)
		{
			if (@m_GpsPointCapturedDelegate != null)
				@m_GpsPointCapturedDelegate(@ThemeName, @featureType, @Index, @Latitude, @Longitude, @Altitude, @Accuracy, @SpeedKm, @CaptureTime);
		}

		/// <summary>
		/// The constructor is internal, so only code inside this assembly can create the helper.
		/// Its delegate fields then start out null until handlers are assigned.
		/// </summary>
		internal _DTNxeditorEvents_SinkHelper()
		{
		}
	}
}
