/*
 * Implements _DVelmelin3baseEvents in a hidden, internally constructed class whose only state is
 * an integer cookie starting at zero.
 */
using System.Runtime.InteropServices;

namespace ObteRia
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _DVelmelin3baseEvents_SinkHelper: _DVelmelin3baseEvents
	{
		public int m_dwCookie;

		internal _DVelmelin3baseEvents_SinkHelper()
		{
			m_dwCookie = 0;
		}
	}
}
