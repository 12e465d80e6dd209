// Runs the three interop libraries' event hookups against the COM stand-in in stubs/.
using System;
using BriteNo;
using CaptureProj1;
using ComStandIn;
using Con_Search;

static class Program
{
    static void Main()
    {
        // Component.Events builds the provider named by the ComEventInterface attribute on
        // ICaptureEvents_Event around this component's connection point container.
        Component capture = new Component(typeof(ICaptureEvents));
        ICaptureEvents_Event captureEvents = Component.Events<ICaptureEvents_Event>(capture);
        ICaptureEvents_OnClickEventHandler onClick = () => Console.WriteLine("capture: OnClick");
        ICaptureEvents_OnKeyPressEventHandler onKeyPress = key => Console.WriteLine("capture: OnKeyPress " + key);
        // Each += goes through the provider's explicit event accessor to its add_ method.
        captureEvents.OnClick += onClick;
        captureEvents.OnKeyPress += onKeyPress;
        capture.Fire(typeof(ICaptureEvents), "OnClick");
        // Prints "capture: OnKeyPress 65"; the argument reaches the handler through the sink
        // unchanged.
        capture.Fire(typeof(ICaptureEvents), "OnKeyPress", 65);
        captureEvents.OnClick -= onClick;
        captureEvents.OnKeyPress -= onKeyPress;
        capture.Fire(typeof(ICaptureEvents), "OnClick");
        capture.Fire(typeof(ICaptureEvents), "OnKeyPress", 66);
        Console.WriteLine("capture: handlers removed and both events fired again");

        Component scanner = new Component(typeof(_IVintaSoftTwainEvents));
        _IVintaSoftTwainEvents_Event scannerEvents = Component.Events<_IVintaSoftTwainEvents_Event>(scanner);
        _IVintaSoftTwainEvents_PostScanEventHandler onPostScan = flag => Console.WriteLine("scanner: PostScan " + flag);
        // The first subscription finds m_ConnectionPoint null, so Init looks up the connection
        // point once.
        scannerEvents.PostScan += onPostScan;
        scanner.Fire(typeof(_IVintaSoftTwainEvents), "PostScan", 0);
        scanner.Fire(typeof(_IVintaSoftTwainEvents), "PostScan", 1);
        // Removing the only handler makes cnt equal 1, so the connection point is released and
        // both fields are cleared.
        scannerEvents.PostScan -= onPostScan;

        // Disposed without ever subscribing; the hookup is created and released with no handler
        // added.
        Component control = new Component(typeof(__UserControl1));
        __UserControl1_Event controlEvents = Component.Events<__UserControl1_Event>(control);
        ((IDisposable)controlEvents).Dispose();
        Console.WriteLine("search control: event hookup made and disposed");
    }
}
