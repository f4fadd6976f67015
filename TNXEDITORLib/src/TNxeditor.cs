/*
 * Declares the coclass interface TNxeditor and the .NET event interface it joins, which lists 31
 * events. The event provider implements that interface explicitly: each add or remove accessor
 * forwards its handler to the provider's add_ or remove_ method of the same name.
 * ReleaseConnections, reached from the finalizer, takes a lock on the provider, unadvises each
 * sink helper by its cookie, and releases the connection point. It then clears both fields, so a
 * repeated call finds nothing to do.
 */
using System.Runtime.InteropServices;

namespace TNXEDITORLib
{
	/// <summary>
	/// The coclass interface: a program declares its variables with this type, and New on it
	/// creates TNxeditorClass. It joins the dispatch interface and the events.
	/// </summary>
	[ComImport]
	[Guid("110CCA63-DD35-11D3-AAFF-00A02451AB7C")]
	[CoClass(typeof(TNxeditorClass))]
	public interface TNxeditor : _DTNxeditor, _DTNxeditorEvents_Event
	{
	}

	/// <summary>
	/// The events of _DTNxeditorEvents as .NET events; the event provider connects a handler to
	/// the control's connection point.
	/// </summary>
	[ComEventInterface(typeof(_DTNxeditorEvents), typeof(_DTNxeditorEvents_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface _DTNxeditorEvents_Event
	{
		/// <summary>
		/// Subscriptions made through this interface are served by the provider named in the
		/// ComEventInterface attribute above, not by the control's dispatch interface.
		/// </summary>
		event _DTNxeditorEvents_CoordinateChangeEventHandler CoordinateChange;
		event _DTNxeditorEvents_MessageChangeEventHandler MessageChange;
		event _DTNxeditorEvents_StatusBarChangeEventHandler StatusBarChange;
		event _DTNxeditorEvents_ExtentChangeEventHandler ExtentChange;
		event _DTNxeditorEvents_IdentifiedPointEventHandler IdentifiedPoint;
		event _DTNxeditorEvents_IdentifiedRectEventHandler IdentifiedRect;
		/// <summary>
		/// Each event has its own delegate type, so a handler method must be wrapped in the
		/// matching delegate for every event it is attached to.
		/// </summary>
		event _DTNxeditorEvents_DrawingFinishedEventHandler DrawingFinished;
		event _DTNxeditorEvents_DrawingStartedEventHandler DrawingStarted;
		event _DTNxeditorEvents_CoordinateAddingEventHandler CoordinateAdding;
		event _DTNxeditorEvents_ArcAddedEventHandler ArcAdded;
		event _DTNxeditorEvents_PointAddedEventHandler PointAdded;
		event _DTNxeditorEvents_PolygonAddedEventHandler PolygonAdded;
		event _DTNxeditorEvents_InteractStateChangedEventHandler InteractStateChanged;
		event _DTNxeditorEvents_MeasuredLineEventHandler MeasuredLine;
		event _DTNxeditorEvents_MeasuredRectEventHandler MeasuredRect;
		event _DTNxeditorEvents_PaintEventHandler Paint;
		event _DTNxeditorEvents_ZoomRectStartedEventHandler ZoomRectStarted;
		event _DTNxeditorEvents_ThemeWindowOpenedEventHandler ThemeWindowOpened;
		event _DTNxeditorEvents_ThemeWindowClosedEventHandler ThemeWindowClosed;
		event _DTNxeditorEvents_SelectWindowOpenedEventHandler SelectWindowOpened;
		event _DTNxeditorEvents_SelectWindowClosedEventHandler SelectWindowClosed;
		event _DTNxeditorEvents_GraphWindowOpenedEventHandler GraphWindowOpened;
		event _DTNxeditorEvents_GraphWindowClosedEventHandler GraphWindowClosed;
		event _DTNxeditorEvents_ActiveThemeChangedEventHandler ActiveThemeChanged;
		event _DTNxeditorEvents_PolygonSplittingEventHandler PolygonSplitting;
		event _DTNxeditorEvents_PolygonSplittedEventHandler PolygonSplitted;
		event _DTNxeditorEvents_PolygonsMergingEventHandler PolygonsMerging;
		event _DTNxeditorEvents_PolygonsMergedEventHandler PolygonsMerged;
		event _DTNxeditorEvents_FeatureAttributeEditingEventHandler FeatureAttributeEditing;
		event _DTNxeditorEvents_GpsFixEventHandler GpsFix;
		event _DTNxeditorEvents_GpsPointCapturedEventHandler GpsPointCaptured;
	}

	internal sealed partial class _DTNxeditorEvents_EventProvider
	{
		/// <summary>
		/// These are explicit implementations, so the events can be reached only through a
		/// _DTNxeditorEvents_Event reference. Each accessor just passes value on to the provider's
		/// method for that event, so all subscription logic lives in those methods.
		/// </summary>
		event _DTNxeditorEvents_CoordinateChangeEventHandler _DTNxeditorEvents_Event.CoordinateChange { add { add_CoordinateChange(value); } remove { remove_CoordinateChange(value); } }
		event _DTNxeditorEvents_MessageChangeEventHandler _DTNxeditorEvents_Event.MessageChange { add { add_MessageChange(value); } remove { remove_MessageChange(value); } }
		event _DTNxeditorEvents_StatusBarChangeEventHandler _DTNxeditorEvents_Event.StatusBarChange { add { add_StatusBarChange(value); } remove { remove_StatusBarChange(value); } }
		event _DTNxeditorEvents_ExtentChangeEventHandler _DTNxeditorEvents_Event.ExtentChange { add { add_ExtentChange(value); } remove { remove_ExtentChange(value); } }
		event _DTNxeditorEvents_IdentifiedPointEventHandler _DTNxeditorEvents_Event.IdentifiedPoint { add { add_IdentifiedPoint(value); } remove { remove_IdentifiedPoint(value); } }
		event _DTNxeditorEvents_IdentifiedRectEventHandler _DTNxeditorEvents_Event.IdentifiedRect { add { add_IdentifiedRect(value); } remove { remove_IdentifiedRect(value); } }
		event _DTNxeditorEvents_DrawingFinishedEventHandler _DTNxeditorEvents_Event.DrawingFinished { add { add_DrawingFinished(value); } remove { remove_DrawingFinished(value); } }
		event _DTNxeditorEvents_DrawingStartedEventHandler _DTNxeditorEvents_Event.DrawingStarted { add { add_DrawingStarted(value); } remove { remove_DrawingStarted(value); } }
		event _DTNxeditorEvents_CoordinateAddingEventHandler _DTNxeditorEvents_Event.CoordinateAdding { add { add_CoordinateAdding(value); } remove { remove_CoordinateAdding(value); } }
		event _DTNxeditorEvents_ArcAddedEventHandler _DTNxeditorEvents_Event.ArcAdded { add { add_ArcAdded(value); } remove { remove_ArcAdded(value); } }
		event _DTNxeditorEvents_PointAddedEventHandler _DTNxeditorEvents_Event.PointAdded { add { add_PointAdded(value); } remove { remove_PointAdded(value); } }
		event _DTNxeditorEvents_PolygonAddedEventHandler _DTNxeditorEvents_Event.PolygonAdded { add { add_PolygonAdded(value); } remove { remove_PolygonAdded(value); } }
		event _DTNxeditorEvents_InteractStateChangedEventHandler _DTNxeditorEvents_Event.InteractStateChanged { add { add_InteractStateChanged(value); } remove { remove_InteractStateChanged(value); } }
		event _DTNxeditorEvents_MeasuredLineEventHandler _DTNxeditorEvents_Event.MeasuredLine { add { add_MeasuredLine(value); } remove { remove_MeasuredLine(value); } }
		event _DTNxeditorEvents_MeasuredRectEventHandler _DTNxeditorEvents_Event.MeasuredRect { add { add_MeasuredRect(value); } remove { remove_MeasuredRect(value); } }
		event _DTNxeditorEvents_PaintEventHandler _DTNxeditorEvents_Event.Paint { add { add_Paint(value); } remove { remove_Paint(value); } }
		event _DTNxeditorEvents_ZoomRectStartedEventHandler _DTNxeditorEvents_Event.ZoomRectStarted { add { add_ZoomRectStarted(value); } remove { remove_ZoomRectStarted(value); } }
		event _DTNxeditorEvents_ThemeWindowOpenedEventHandler _DTNxeditorEvents_Event.ThemeWindowOpened { add { add_ThemeWindowOpened(value); } remove { remove_ThemeWindowOpened(value); } }
		event _DTNxeditorEvents_ThemeWindowClosedEventHandler _DTNxeditorEvents_Event.ThemeWindowClosed { add { add_ThemeWindowClosed(value); } remove { remove_ThemeWindowClosed(value); } }
		event _DTNxeditorEvents_SelectWindowOpenedEventHandler _DTNxeditorEvents_Event.SelectWindowOpened { add { add_SelectWindowOpened(value); } remove { remove_SelectWindowOpened(value); } }
		event _DTNxeditorEvents_SelectWindowClosedEventHandler _DTNxeditorEvents_Event.SelectWindowClosed { add { add_SelectWindowClosed(value); } remove { remove_SelectWindowClosed(value); } }
		event _DTNxeditorEvents_GraphWindowOpenedEventHandler _DTNxeditorEvents_Event.GraphWindowOpened { add { add_GraphWindowOpened(value); } remove { remove_GraphWindowOpened(value); } }
		event _DTNxeditorEvents_GraphWindowClosedEventHandler _DTNxeditorEvents_Event.GraphWindowClosed { add { add_GraphWindowClosed(value); } remove { remove_GraphWindowClosed(value); } }
		event _DTNxeditorEvents_ActiveThemeChangedEventHandler _DTNxeditorEvents_Event.ActiveThemeChanged { add { add_ActiveThemeChanged(value); } remove { remove_ActiveThemeChanged(value); } }
		event _DTNxeditorEvents_PolygonSplittingEventHandler _DTNxeditorEvents_Event.PolygonSplitting { add { add_PolygonSplitting(value); } remove { remove_PolygonSplitting(value); } }
		event _DTNxeditorEvents_PolygonSplittedEventHandler _DTNxeditorEvents_Event.PolygonSplitted { add { add_PolygonSplitted(value); } remove { remove_PolygonSplitted(value); } }
		event _DTNxeditorEvents_PolygonsMergingEventHandler _DTNxeditorEvents_Event.PolygonsMerging { add { add_PolygonsMerging(value); } remove { remove_PolygonsMerging(value); } }
		event _DTNxeditorEvents_PolygonsMergedEventHandler _DTNxeditorEvents_Event.PolygonsMerged { add { add_PolygonsMerged(value); } remove { remove_PolygonsMerged(value); } }
		event _DTNxeditorEvents_FeatureAttributeEditingEventHandler _DTNxeditorEvents_Event.FeatureAttributeEditing { add { add_FeatureAttributeEditing(value); } remove { remove_FeatureAttributeEditing(value); } }
		event _DTNxeditorEvents_GpsFixEventHandler _DTNxeditorEvents_Event.GpsFix { add { add_GpsFix(value); } remove { remove_GpsFix(value); } }
		/// <summary>
		/// The last forwarder matches the last event of the interface; the two lists keep the same
		/// order and count.
		/// </summary>
		event _DTNxeditorEvents_GpsPointCapturedEventHandler _DTNxeditorEvents_Event.GpsPointCaptured { add { add_GpsPointCaptured(value); } remove { remove_GpsPointCaptured(value); } }

		/// <summary>
		/// Unadvises every sink helper still held and releases the connection point; the
		/// finalizer and Dispose both end here.
		/// </summary>
		private void ReleaseConnections()
		{
			// Enter comes before the try, so the finally below calls Exit only once the lock is
			// actually held. Locking on this makes the release wait for, and exclude, other code
			// that locks the same provider.
			System.Threading.Monitor.Enter(this);
			// The empty catch swallows every exception from the release. A throw escaping the
			// finalizer would otherwise reach the runtime unhandled.
			try
			{
				// The null check makes a second call return at once, because the first successful
				// release sets this field to null.
				if (m_ConnectionPoint != null)
				{
					// Each helper's cookie, handed back when it was advised, identifies it at the
					// connection point. If any Unadvise throws, control jumps to the catch and
					// skips the remaining helpers and the clearing of the fields.
					foreach (_DTNxeditorEvents_SinkHelper tmpSinkHelper in m_aEventSinkHelpers)
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
					// ReleaseComObject accepts only a runtime callable wrapper, so the check skips
					// it when the connection point is a plain .NET object.
					if (Marshal.IsComObject(m_ConnectionPoint))
						Marshal.ReleaseComObject(m_ConnectionPoint);
					// Setting this to null is the marker that the null check above tests.
					m_ConnectionPoint = null;
					// The helper list is dropped rather than emptied.
					m_aEventSinkHelpers = null;
				}
			}
			catch (System.Exception)
			{
			}
			finally
			{
				// This runs on every path out of the try, so the lock taken above is released
				// whether the release succeeded or an exception was swallowed.
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// The finalizer runs on the finalizer thread when the provider is collected, and it takes
		/// the same lock as any other caller of ReleaseConnections.
		/// </summary>
		~_DTNxeditorEvents_EventProvider()
		{
			ReleaseConnections();
		}
	}
}
