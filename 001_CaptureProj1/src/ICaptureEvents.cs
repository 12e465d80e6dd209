/*
 * Declares the dispatch interface through which the capture component raises its eight events, a
 * delegate type matching each event's signature, and the managed event interface that callers
 * subscribe through. A handler added on ICaptureEvents_Event reaches ICaptureEvents_EventProvider.
 * A sink implementing ICaptureEvents receives the component's calls and invokes that handler. The
 * delegate and event names follow the interface method names one for one.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace CaptureProj1
{
    /// <summary>
    /// The capture component's outgoing (source) interface. Its Guid is the one that
    /// ICaptureEvents_EventProvider.Init looks up to find the connection point.
    /// </summary>
    [ComImport]
    [Guid("19F9490D-87F4-4816-AB95-210D851D1604")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface ICaptureEvents
    {
        /// <summary>
        /// Calls arrive through IDispatch by DispId, so each number here must match what the
        /// component raises; renumbering one sends that event to a different method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnActivate();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnClick();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnCreate();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnDblClick();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void OnDestroy();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void OnDeactivate();

        /// <summary>
        /// Carries the character code of the pressed key.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        void OnKeyPress([In] int keyAscii);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void OnPaint();
    }

    /// <summary>
    /// Each delegate's parameters copy those of the matching interface method, so the sink can pass
    /// arguments through unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void ICaptureEvents_OnActivateEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnClickEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnCreateEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnDblClickEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnDestroyEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnDeactivateEventHandler();

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnKeyPressEventHandler([In] int keyAscii);

    [ComVisible(false)]
    public delegate void ICaptureEvents_OnPaintEventHandler();

    /// <summary>
    /// The managed face of ICaptureEvents: each event is served by ICaptureEvents_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(ICaptureEvents), typeof(ICaptureEvents_EventProvider))]
    [ComVisible(false)]
    public interface ICaptureEvents_Event
    {
        /// <summary>
        /// Each event uses the delegate type made for the interface method of the same name.
        /// </summary>
        event ICaptureEvents_OnActivateEventHandler OnActivate;
        event ICaptureEvents_OnClickEventHandler OnClick;
        event ICaptureEvents_OnCreateEventHandler OnCreate;
        event ICaptureEvents_OnDblClickEventHandler OnDblClick;
        event ICaptureEvents_OnDestroyEventHandler OnDestroy;
        event ICaptureEvents_OnDeactivateEventHandler OnDeactivate;
        event ICaptureEvents_OnKeyPressEventHandler OnKeyPress;
        event ICaptureEvents_OnPaintEventHandler OnPaint;
    }
}
