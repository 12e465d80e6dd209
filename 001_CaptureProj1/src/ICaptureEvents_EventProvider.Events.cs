/*
 * Exposes the eight ICaptureEvents_Event events on the provider by routing each add and remove to
 * the provider's add_ and remove_ methods, and tears down the subscriptions that remain. Teardown
 * unadvises each helper's cookie on the connection point, then releases the connection point and
 * clears both fields, all under a lock on the provider.
 */
using System.Runtime.InteropServices;

namespace CaptureProj1
{
    internal sealed partial class ICaptureEvents_EventProvider
    {
        /// <summary>
        /// Explicit implementation: these events are reachable only through an ICaptureEvents_Event
        /// reference, which is what Component.Events returns.
        /// </summary>
        event ICaptureEvents_OnActivateEventHandler ICaptureEvents_Event.OnActivate
        {
            add { add_OnActivate(value); }
            remove { remove_OnActivate(value); }
        }

        event ICaptureEvents_OnClickEventHandler ICaptureEvents_Event.OnClick
        {
            add { add_OnClick(value); }
            remove { remove_OnClick(value); }
        }

        event ICaptureEvents_OnCreateEventHandler ICaptureEvents_Event.OnCreate
        {
            add { add_OnCreate(value); }
            remove { remove_OnCreate(value); }
        }

        event ICaptureEvents_OnDblClickEventHandler ICaptureEvents_Event.OnDblClick
        {
            add { add_OnDblClick(value); }
            remove { remove_OnDblClick(value); }
        }

        event ICaptureEvents_OnDestroyEventHandler ICaptureEvents_Event.OnDestroy
        {
            add { add_OnDestroy(value); }
            remove { remove_OnDestroy(value); }
        }

        event ICaptureEvents_OnDeactivateEventHandler ICaptureEvents_Event.OnDeactivate
        {
            add { add_OnDeactivate(value); }
            remove { remove_OnDeactivate(value); }
        }

        event ICaptureEvents_OnKeyPressEventHandler ICaptureEvents_Event.OnKeyPress
        {
            add { add_OnKeyPress(value); }
            remove { remove_OnKeyPress(value); }
        }

        event ICaptureEvents_OnPaintEventHandler ICaptureEvents_Event.OnPaint
        {
            add { add_OnPaint(value); }
            remove { remove_OnPaint(value); }
        }

        /// <summary>
        /// Called by Dispose: detaches every sink still advised and releases the connection point,
        /// under the same lock as the add and remove calls.
        /// </summary>
        public void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null connection point means nothing is advised, so a second call does nothing.
                // The list is read without a check because this method clears it together with the
                // connection point.
                if ((m_ConnectionPoint != null))
                {
                    int tempCount = m_aEventSinkHelpers.Count;
                    for (int i=0; ((i < tempCount)); i = (i + 1))
                    {
                        ICaptureEvents_SinkHelper tempSinkHelper = ((ICaptureEvents_SinkHelper)(m_aEventSinkHelpers[i]));
                        // Each helper holds the cookie from its own Advise, e.g. two handlers with
                        // cookies 1 and 2 give Unadvise(1) then Unadvise(2). If one call throws,
                        // the rest are skipped and the fields stay set, while the finally still
                        // releases the lock.
                        m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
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
