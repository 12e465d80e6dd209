/*
 * Manages COM event connections for __UserControl1. The constructor casts the given object to a
 * connection point container, Init finds the connection point by that type's GUID and creates the
 * sink list, and Finalize, under a lock on this object, unadvises each sink's cookie and releases
 * the connection point.
 */
using System;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;
using Con_Search;
namespace Con_Search
{
	internal sealed partial class __UserControl1_EventProvider : __UserControl1_Event , IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;
		private void Init()
		{
			IConnectionPoint tmp = null;
			Guid g = typeof(__UserControl1).GUID;
			// If no connection point is found, tmp stays null and Finalize later skips its
			// cleanup.
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = tmp;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public __UserControl1_EventProvider(object pUnk)
		{
			m_ConnectionPointContainer = (IConnectionPointContainer)pUnk;
		}

		public void Dispose()
		{
			Finalize();
			GC.SuppressFinalize(this);
		}

		// Called by Dispose: detaches what is advised and releases the connection point.
		public void Finalize()
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					foreach (__UserControl1_SinkHelper sink in m_aEventSinkHelpers)
					{
						m_ConnectionPoint.Unadvise(sink.m_dwCookie);
					}
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					// Nulling both fields makes later Dispose or Finalize calls do nothing.
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	}
}
