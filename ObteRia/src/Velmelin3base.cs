using System.Runtime.InteropServices;

namespace ObteRia
{
	/// <summary>
	/// The coclass interface: New on it creates Velmelin3baseClass; it joins the dispatch
	/// interface and the events.
	/// </summary>
	[ComImport]
	[Guid("F48760EC-0701-431B-9A97-FC57E1D40096")]
	[CoClass(typeof(Velmelin3baseClass))]
	public interface Velmelin3base : _DVelmelin3base, _DVelmelin3baseEvents_Event
	{
	}

	/// <summary>
	/// The control's outgoing event interface. It declares no event: the sink helper and the
	/// wrapper's multicaster implement none.
	/// </summary>
	[ComImport]
	[Guid("32C0F4EF-3F14-498F-BD6E-9E640C9B6479")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	public interface _DVelmelin3baseEvents
	{
	}

	/// <summary>
	/// The .NET view of _DVelmelin3baseEvents, served by the event provider.
	/// </summary>
	[ComEventInterface(typeof(_DVelmelin3baseEvents), typeof(_DVelmelin3baseEvents_EventProvider))]
	[ComVisible(false)]
	public interface _DVelmelin3baseEvents_Event
	{
	}

	internal sealed partial class _DVelmelin3baseEvents_EventProvider
	{
		/// <summary>
		/// Unadvises every sink helper still held and releases the connection point.
		/// </summary>
		private void ReleaseConnections()
		{
			try
			{
				if (m_ConnectionPoint != null)
				{
					foreach (_DVelmelin3baseEvents_SinkHelper sink in m_aEventSinkHelpers)
						m_ConnectionPoint.Unadvise(sink.m_dwCookie);
					if (Marshal.IsComObject(m_ConnectionPoint))
						Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			catch (System.Exception)
			{
			}
		}

		~_DVelmelin3baseEvents_EventProvider()
		{
			ReleaseConnections();
		}
	}
}
