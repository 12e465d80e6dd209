/*
 * Connects .NET delegates to a COM component's outgoing ICaptureEvents interface for eight events:
 * activate, click, create, double-click, destroy, deactivate, key press and paint. Each add_
 * method finds the component's connection point through Init the first time it is needed. It wraps
 * the handler in a new ICaptureEvents_SinkHelper, registers that sink with Advise and keeps the
 * sink, with its cookie, in one list shared by all eight events. Each remove_ method unregisters
 * the first matching sink with Unadvise. When that sink was the last in the list, it releases the
 * connection point so the next add starts over. Every add and remove locks on the provider
 * instance, so the list and connection point change on one thread at a time.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace CaptureProj1
{

    internal sealed partial class ICaptureEvents_EventProvider : 
        ICaptureEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime, so Init can look up
        /// the connection point again after the last sink has been removed.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per registered handler, in the order added. It is null before the
        /// first add and again after the last remove, and in these paths it is non-null exactly
        /// when m_ConnectionPoint is.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and reset to null when the last sink is removed; every add_
        /// method treats null as the signal to call Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        public ICaptureEvents_EventProvider(object pUnk)
        {
            // The cast throws InvalidCastException if pUnk does not implement
            // IConnectionPointContainer, so a wrong object fails here and not at the first
            // subscription. No connection point is looked up yet.
            this.m_ConnectionPointContainer = ((IConnectionPointContainer)(pUnk));
        }
        /// <summary>
        /// Called only under the lock and only while m_ConnectionPoint is null. It replaces the
        /// list with an empty one, so calling it while sinks were registered would drop their
        /// cookies.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tempIConnectionPoint=null;
            // Identifies the outgoing event interface to look up on the component.
            Guid tempGuid = typeof(ICaptureEvents).GUID;
            // If the component has no connection point for this interface, the call throws before
            // either field is assigned, so the next add_ call simply tries Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempIConnectionPoint);
            m_ConnectionPoint = tempIConnectionPoint;
            // The list is created only after the lookup succeeds, which keeps the two fields null
            // or non-null together.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Every add_ method follows this pattern: it locks with Enter and a finally Exit, creates
        /// the connection point if needed, then registers one new sink for the given handler.
        /// </summary>
        public void add_OnActivate(ICaptureEvents_OnActivateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                // Each handler gets its own sink and its own Advise connection rather than sharing
                // one sink per event.
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                // Advise runs before the sink is listed, so if it throws, nothing is added and the
                // list holds only sinks that were actually registered.
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                // The cookie identifies this one connection; the matching remove_ method needs it
                // for Unadvise.
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnActivateDelegate = handler;
                // Adding the same handler twice creates two sinks and two connections, and each
                // remove_OnActivate call takes away only one of them.
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Every remove_ method follows this pattern: it scans for the first sink whose field for
        /// this event equals the handler, unregisters it, and tears down the connection when the
        /// list becomes empty.
        /// </summary>
        public void remove_OnActivate(ICaptureEvents_OnActivateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null list means nothing is registered. In that case, and when no sink matches,
                // the call does nothing and throws nothing.
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Only sinks created by add_OnActivate have this field set, so sinks for
                        // other events are skipped. Delegate Equals compares target and method, so
                        // a new delegate for the same method on the same object still matches.
                        if (((tempSinkHelper.m_OnActivateDelegate != null) 
                                    && tempSinkHelper.m_OnActivateDelegate.Equals(handler)))
                        {
                            // The sink leaves the list before Unadvise runs, so if Unadvise
                            // throws, the list no longer refers to it.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            // tempCount was read before RemoveAt, so 1 means the list is now
                            // empty. For example, with three sinks, the first two removals see 3
                            // and 2 and keep the connection, and the third sees 1 and releases it.
                            if ((tempCount == 1))
                            {
                                // Releasing the wrapper and nulling both fields returns the
                                // provider to its just-constructed state, so the next add_ call
                                // runs Init again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // The break is required: after RemoveAt the later items have shifted
                            // and tempCount is stale, so going on could skip an entry or read past
                            // the end. It also limits each call to one removal.
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same as add_OnActivate, except the handler goes into m_OnClickDelegate, the only field
        /// remove_OnClick matches on.
        /// </summary>
        public void add_OnClick(ICaptureEvents_OnClickEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnClickDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnClick(ICaptureEvents_OnClickEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Because the list is shared by all events, tempCount counts sinks of
                        // every kind. Removing the last click handler therefore keeps the
                        // connection point while sinks for other events remain.
                        if (((tempSinkHelper.m_OnClickDelegate != null) 
                                    && tempSinkHelper.m_OnClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnCreateDelegate.
        /// </summary>
        public void add_OnCreate(ICaptureEvents_OnCreateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnCreateDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnCreate(ICaptureEvents_OnCreateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnCreateDelegate != null) 
                                    && tempSinkHelper.m_OnCreateDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnDblClickDelegate.
        /// </summary>
        public void add_OnDblClick(ICaptureEvents_OnDblClickEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnDblClickDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnDblClick(ICaptureEvents_OnDblClickEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnDblClickDelegate != null) 
                                    && tempSinkHelper.m_OnDblClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnDestroyDelegate. A null handler is not
        /// rejected: a sink is still advised and listed with this field left null.
        /// </summary>
        public void add_OnDestroy(ICaptureEvents_OnDestroyEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnDestroyDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnDestroy(ICaptureEvents_OnDestroyEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnDestroyDelegate != null) 
                                    && tempSinkHelper.m_OnDestroyDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnDeactivateDelegate.
        /// </summary>
        public void add_OnDeactivate(ICaptureEvents_OnDeactivateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnDeactivateDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnDeactivate(ICaptureEvents_OnDeactivateEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnDeactivateDelegate != null) 
                                    && tempSinkHelper.m_OnDeactivateDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnKeyPressDelegate.
        /// </summary>
        public void add_OnKeyPress(ICaptureEvents_OnKeyPressEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnKeyPressDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnKeyPress(ICaptureEvents_OnKeyPressEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnKeyPressDelegate != null) 
                                    && tempSinkHelper.m_OnKeyPressDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same pattern, with the handler stored in m_OnPaintDelegate.
        /// </summary>
        public void add_OnPaint(ICaptureEvents_OnPaintEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                ICaptureEvents_SinkHelper tempSinkHelper = new ICaptureEvents_SinkHelper();
                int tempCookie=0;
                m_ConnectionPoint.Advise(tempSinkHelper, out tempCookie);
                tempSinkHelper.m_dwCookie = tempCookie;
                tempSinkHelper.m_OnPaintDelegate = handler;
                m_aEventSinkHelpers.Add(tempSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        public void remove_OnPaint(ICaptureEvents_OnPaintEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        if (((tempSinkHelper.m_OnPaintDelegate != null) 
                                    && tempSinkHelper.m_OnPaintDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                            // When the connection is torn down, m_ConnectionPointContainer is
                            // kept, so later subscriptions reuse it without a new constructor
                            // call.
                            if ((tempCount == 1))
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Runs the class's Finalize directly instead of waiting for the garbage collector.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            // Prevents the garbage collector from calling the finalizer a second time after
            // Dispose has already run it.
            System.GC.SuppressFinalize(this);
        }
    }
}
