/*
 * Implements the capture event interface as a sink and relays each incoming event call to the
 * delegate stored for it, skipping events whose delegate is unset. Its fields are public, so code
 * holding a helper sets the cookie and delegates directly.
 */
using System.Runtime.InteropServices;

namespace CaptureProj1
{
    /// <summary>
    /// The sink that the provider advises for one handler: each call from the component goes on,
    /// arguments unchanged, to the delegate set for it.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class ICaptureEvents_SinkHelper : ICaptureEvents
    {
        /// <summary>
        /// Zero until set; Finalize passes it to Unadvise to detach this helper.
        /// </summary>
        public int m_dwCookie;
        public ICaptureEvents_OnActivateEventHandler m_OnActivateDelegate;
        public ICaptureEvents_OnClickEventHandler m_OnClickDelegate;
        public ICaptureEvents_OnCreateEventHandler m_OnCreateDelegate;
        public ICaptureEvents_OnDblClickEventHandler m_OnDblClickDelegate;
        public ICaptureEvents_OnDestroyEventHandler m_OnDestroyDelegate;
        public ICaptureEvents_OnDeactivateEventHandler m_OnDeactivateDelegate;
        public ICaptureEvents_OnKeyPressEventHandler m_OnKeyPressDelegate;
        public ICaptureEvents_OnPaintEventHandler m_OnPaintDelegate;

        /// <summary>
        /// Internal, so helpers are created only from within this assembly.
        /// </summary>
        internal ICaptureEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }

        public void OnActivate()
        {
            // An advised sink receives every event of the interface, so a helper holding only an
            // OnClick delegate meets OnActivate here and returns without doing anything.
            if (m_OnActivateDelegate != null) {
                m_OnActivateDelegate.Invoke();
            }
        }

        public void OnClick()
        {
            if (m_OnClickDelegate != null) {
                m_OnClickDelegate.Invoke();
            }
        }

        public void OnCreate()
        {
            if (m_OnCreateDelegate != null) {
                m_OnCreateDelegate.Invoke();
            }
        }

        public void OnDblClick()
        {
            if (m_OnDblClickDelegate != null) {
                m_OnDblClickDelegate.Invoke();
            }
        }

        public void OnDestroy()
        {
            if (m_OnDestroyDelegate != null) {
                m_OnDestroyDelegate.Invoke();
            }
        }

        public void OnDeactivate()
        {
            if (m_OnDeactivateDelegate != null) {
                m_OnDeactivateDelegate.Invoke();
            }
        }

        public void OnKeyPress(int keyAscii)
        {
            if (m_OnKeyPressDelegate != null) {
                // An exception thrown by the handler is not caught here and goes back to whoever
                // raised the event.
                m_OnKeyPressDelegate.Invoke(keyAscii);
            }
        }

        public void OnPaint()
        {
            if (m_OnPaintDelegate != null) {
                m_OnPaintDelegate.Invoke();
            }
        }
    }
}
