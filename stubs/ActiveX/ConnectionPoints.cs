// STAND-IN: the COM connection points (IConnectionPointContainer / IConnectionPoint) through which
// an ActiveX control hands its events to the sinks that hosts advise. The stand-in controls of
// this folder keep one ConnectionPoint per event interface and raise an event to every sink.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;

namespace ActiveXStandIns
{
	/// <summary>The connection points of one control, found by the IID of their event interface.</summary>
	public sealed class ConnectionPoints : IConnectionPointContainer
	{
		private readonly List<IConnectionPoint> points = new List<IConnectionPoint>();

		public ConnectionPoint<T> Add<T>() where T : class
		{
			var point = new ConnectionPoint<T>(this);
			points.Add(point);
			return point;
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			Guid iid = riid;
			ppCP = points.FirstOrDefault(p => { Guid g; p.GetConnectionInterface(out g); return g == iid; });
		}

		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
		{
			throw new NotSupportedException("Connection points are found by FindConnectionPoint");
		}
	}

	/// <summary>The sinks advised for the event interface T.</summary>
	public sealed class ConnectionPoint<T> : IConnectionPoint where T : class
	{
		private readonly IConnectionPointContainer container;
		private readonly Dictionary<int, T> sinks = new Dictionary<int, T>();
		private int lastCookie;

		internal ConnectionPoint(IConnectionPointContainer container)
		{
			this.container = container;
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			T sink = pUnkSink as T;
			if (sink == null) throw new InvalidCastException("The sink does not implement " + typeof(T).Name);
			pdwCookie = ++lastCookie;
			sinks[pdwCookie] = sink;
		}

		public void Unadvise(int dwCookie)
		{
			sinks.Remove(dwCookie);
		}

		/// <summary>Calls every sink advised so far, in the order they were advised.</summary>
		public void Raise(Action<T> call)
		{
			foreach (T sink in sinks.Values.ToArray()) call(sink);
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			pIID = typeof(T).GUID;
		}

		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
		{
			ppCPC = container;
		}

		public void EnumConnections(out IEnumConnections ppEnum)
		{
			throw new NotSupportedException("The sinks are reached through Raise");
		}
	}
}
