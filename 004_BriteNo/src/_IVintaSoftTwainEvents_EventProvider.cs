/*
 * Bridges a COM connection point to a .NET event, advising one sink helper per PostScan handler
 * and unadvising it when that handler is removed. The connection point is looked up from the
 * container given to the constructor on first subscription. It is released when the last sink is
 * removed or on Dispose. Locking on the instance guards all subscription state.
 */
namespace BriteNo {
	internal sealed partial class _IVintaSoftTwainEvents_EventProvider :
		_IVintaSoftTwainEvents_Event, System.IDisposable {
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			// The event interface's GUID selects which connection point the container returns.
			System.Guid tmp = typeof(_IVintaSoftTwainEvents).GUID;

			m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		public void add_PostScan (_IVintaSoftTwainEvents_PostScanEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_ConnectionPoint == null)) {
					Init();
				}
				_IVintaSoftTwainEvents_SinkHelper helper = new _IVintaSoftTwainEvents_SinkHelper();
				int cookie = 0;
				// Advise returns a cookie identifying this sink, which is kept on the helper
				// because Unadvise needs it.
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_PostScanDelegate = handler;
				m_aEventSinkHelpers.Add(helper);
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		public void remove_PostScan (_IVintaSoftTwainEvents_PostScanEventHandler handler) {
			System.Threading.Monitor.Enter(this);
			try {
				if ((m_aEventSinkHelpers != null)) {
					int cnt = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < cnt); i = (i + 1)) {
						_IVintaSoftTwainEvents_SinkHelper helper = ((_IVintaSoftTwainEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						// Only the first helper whose delegate equals the handler is removed, so a
						// handler added twice needs two removals; an unknown handler is ignored.
						if (((helper.m_PostScanDelegate != null) 
									&& helper.m_PostScanDelegate.Equals(handler))) {
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							// cnt was read before RemoveAt, so 1 means the list is now empty;
							// nulling the connection point makes a later add call Init again.
							if ((cnt == 1)) {
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// The cast throws unless the object implements IConnectionPointContainer.
		/// </summary>
		public _IVintaSoftTwainEvents_EventProvider(object pUnk) {
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pUnk));
		}
		event _IVintaSoftTwainEvents_PostScanEventHandler _IVintaSoftTwainEvents_Event.PostScan {
			add { add_PostScan(value); }
			remove { remove_PostScan(value); }
		}
		public void Dispose() {
			Finalize();
			System.GC.SuppressFinalize(this);
		}
		// Called by Dispose: under the lock, detaches the sinks still advised and releases the
		// connection point.
		public void Finalize() {
			System.Threading.Monitor.Enter(this);
			try {
				// A null connection point means nothing is advised, so a second call does nothing.
				if ((m_ConnectionPoint != null)) {
					int cnt = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < cnt); i = (i + 1)) {
						_IVintaSoftTwainEvents_SinkHelper helper = ((_IVintaSoftTwainEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
					}
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			finally {
				System.Threading.Monitor.Exit(this);
			}
		}
	}
}
