/*
 * Connects .NET FPError handlers to a COM connection point on the wrapped object. The first add
 * looks up the connection point, and each add then gives it a new sink helper and records the
 * returned cookie in a list. A remove finds the first helper whose delegate equals the given one
 * and detaches it by cookie. After the last helper goes, the provider releases the connection
 * point and clears the list, so the next add runs Init again. Add and remove both lock on the
 * instance.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace MelreRa
{
	internal sealed partial class __MivolixFPControl_EventProvider : __MivolixFPControl_Event, IDisposable 
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;
		private void Init() 
		{
			IConnectionPoint tmp = null;
			Guid tmp2 = new System.Guid(new byte[] {0x79,0x43,0xc0,0x6a,0x1e,0xb6,0xaa,0x4c,0xac, 
			0xeb,0xe2,0xbf,0x0a,0x58,0x24,0x59,});
			// Asks the container for the connection point matching the interface id built just
			// above.
			m_ConnectionPointContainer.FindConnectionPoint(ref tmp2, out tmp);
			m_ConnectionPoint = (IConnectionPoint)tmp; 
			m_aEventSinkHelpers = new ArrayList();
		}
		
		public void add_FPError(__MivolixFPControl_FPErrorEventHandler NewSink)
		{
			System.Object lockObject;
			System.Threading.Monitor.Enter(lockObject = this);
			try 
			{
				int cookie;
				// Null means either the first add or that every sink was removed, so the point is
				// looked up again and a fresh list is started.
				if (m_ConnectionPoint == null) 
				{
					Init();
				}
				__MivolixFPControl_SinkHelper sinkHelper = new __MivolixFPControl_SinkHelper();
				// Advise returns a cookie that Unadvise needs later, so the helper keeps it.
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_FPErrorDelegate = NewSink;
				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(lockObject);
			}
		}

		public void remove_FPError(__MivolixFPControl_FPErrorEventHandler NewSink)
		{
			System.Object lockObject;
			System.Threading.Monitor.Enter(lockObject = this);
			try 
			{
				if (m_aEventSinkHelpers != null) 
				{
					int count = m_aEventSinkHelpers.Count;
					int index = 0;
					
					if (index < count)
					{
						do 
						{
							__MivolixFPControl_SinkHelper sinkHelper;
							sinkHelper = (__MivolixFPControl_SinkHelper)m_aEventSinkHelpers[index];
							if 
							(
										(sinkHelper.m_FPErrorDelegate != null) 
									&& sinkHelper.m_FPErrorDelegate.Equals(NewSink) 
							)
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
								// count was read before RemoveAt, so a count of 1 means the list
								// is now empty.
								if (count <= 1) 
								{
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
								}
								// Only the first match is removed, so a handler added twice needs
								// two removals.
								break; 
							}
							++index;
						}
						while (index < count);
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(lockObject);
			}
		}
		public __MivolixFPControl_EventProvider(object RCWToWrap)  
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)RCWToWrap; 
		}

		public void Dispose() 
		{
			Finalize();
			System.GC.SuppressFinalize(this);
		}
	}
}
