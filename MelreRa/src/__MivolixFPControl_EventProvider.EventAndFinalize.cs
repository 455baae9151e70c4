using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace MelreRa
{
	internal sealed partial class __MivolixFPControl_EventProvider
	{
		// The event of __MivolixFPControl_Event: each handler added gets its own sink helper.
		event __MivolixFPControl_FPErrorEventHandler __MivolixFPControl_Event.FPError
		{
			add { add_FPError(value); }
			remove { remove_FPError(value); }
		}

		public void Finalize()
		{
			System.Object lockObject;
			System.Threading.Monitor.Enter(lockObject = this);
			try
			{
				// Nothing is connected before the first add or after the last remove.
				if (m_ConnectionPoint != null)
				{
					foreach (__MivolixFPControl_SinkHelper sinkHelper in m_aEventSinkHelpers)
					{
						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
					}
					IConnectionPoint connectionPoint = m_ConnectionPoint;
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
					Marshal.ReleaseComObject(connectionPoint);
				}
			}
			catch (Exception)
			{
			}
			finally
			{
				System.Threading.Monitor.Exit(lockObject);
			}
		}
	}
}
