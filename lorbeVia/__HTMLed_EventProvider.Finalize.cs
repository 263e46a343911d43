using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace lorbeVia
{
	internal sealed partial class __HTMLed_EventProvider
	{
		/// <summary>
		/// Unadvises every sink helper and releases the connection point. It never throws.
		/// </summary>
		public void Finalize()
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					foreach (__HTMLed_SinkHelper helper in m_aEventSinkHelpers)
					{
						try { m_ConnectionPoint.Unadvise(helper.m_dwCookie); } catch (Exception) { }
					}
					try { Marshal.ReleaseComObject(m_ConnectionPoint); } catch (Exception) { }
				}
				m_ConnectionPoint = null;
				m_aEventSinkHelpers = null;
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
	}
}
