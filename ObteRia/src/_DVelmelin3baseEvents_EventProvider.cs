using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ObteRia
{
	internal sealed partial class _DVelmelin3baseEvents_EventProvider : _DVelmelin3baseEvents_Event,IDisposable
	{
		//Declaring private fields

		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer	m_ConnectionPointContainer;			
		private ArrayList	m_aEventSinkHelpers; //Holds all the delegate sinks for this event	
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint   m_ConnectionPoint;	
					
		/// <summary>
		/// Must run before any sink is added, since the connection point and the sink list stay
		/// null until then; the constructor shown does not call it.
		/// </summary>
		private  void Init()
		{
			// Declarations
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			// The ID of the events interface, which the call below takes by reference.
			Guid g = new Guid(0x32C0F4EF, 0x3F14, 0x498F, 0xBD, 0x6E, 0x9E, 0x64, 0x0C, 0x9B, 0x64, 0x79);
			
			// Find the right connection point i.e. the one for the Events interface (_DVelmelin3baseEvents) 
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out connectionPoint );
					
			// Save the connection point
			m_ConnectionPoint = connectionPoint;

			//Initialize the array of delegate pointers
			m_aEventSinkHelpers	= new ArrayList();
		}
		
		//Constructor that takes an object	
		public  _DVelmelin3baseEvents_EventProvider(object RCWObject)
		{
			//Store the connection point container
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RCWObject;
		}

		//Release any connections
		public void Dispose()
		{ 
			this.ReleaseConnections();
			// Keeps the garbage collector from finalizing this object again after Dispose has
			// released the connections.
			System.GC.SuppressFinalize(this); 
		}
	
	}//End of class
}//End of namespace
