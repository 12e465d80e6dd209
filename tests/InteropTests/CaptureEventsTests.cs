/*
 * Tests the event wrapper that Component.Events builds over a Component exposing ICaptureEvents.
 * Handlers are attached and detached with += and -=, and events are raised by name through
 * Component.Fire. The Lookups and Sinks counters show how often the connection point was looked up
 * and how many sinks remain attached. xUnit makes a fresh instance per test, so each test starts
 * with its own Component, wrapper and zeroed counters.
 */
using System;
using CaptureProj1;
using ComStandIn;
using Xunit;

public class CaptureEventsTests : IDisposable
{
    private readonly Component capture = new Component(typeof(ICaptureEvents));
    private readonly ICaptureEvents_Event events;
    private int clicks;
    private int paints;

    public CaptureEventsTests()
    {
        events = Component.Events<ICaptureEvents_Event>(capture);
    }

    // A connection point left held would be finalized after the stand-in at exit, which crashes Mono.
    public void Dispose()
    {
        ((IDisposable)events).Dispose();
    }

    private void Click() { clicks++; }
    private void Paint() { paints++; }
    /// <summary>
    /// Raises the named event with args passed unchanged, so Fire("OnKeyPress", 97) reaches the
    /// handler as key code 97.
    /// </summary>
    private void Fire(string name, params object[] args) { capture.Fire(typeof(ICaptureEvents), name, args); }

    [Fact]
    public void HandlersOfTwoKindsRunAndKeyPressGetsTheKeyCode()
    {
        int key = 0;
        events.OnClick += Click;
        events.OnKeyPress += k => key = k;
        Fire("OnClick");
        Fire("OnKeyPress", 97);
        Assert.Equal(1, clicks);
        Assert.Equal(97, key);
    }

    [Fact]
    public void AHandlerAddedTwiceRunsTwiceAndGoesAfterTwoRemovals()
    {
        events.OnClick += Click;
        events.OnClick += Click;
        Fire("OnClick");
        // Two additions give two invocations per fire; one removal leaves one, so the count
        // reaches 3 and then stops.
        Assert.Equal(2, clicks);
        events.OnClick -= Click;
        Fire("OnClick");
        Assert.Equal(3, clicks);
        events.OnClick -= Click;
        Fire("OnClick");
        Assert.Equal(3, clicks);
    }

    [Fact]
    public void RemovingAHandlerNeverAddedChangesNothing()
    {
        events.OnPaint -= Paint;
        events.OnClick += Click;
        events.OnPaint -= Paint;
        // Click, not Paint, is attached to OnClick, so this removal must leave Click in place.
        events.OnClick -= Paint;
        Fire("OnClick");
        Assert.Equal(1, clicks);
        // The removals that matched nothing neither detached the one sink nor added another.
        Assert.Equal(1, capture.Sinks(typeof(ICaptureEvents)));
    }

    [Fact]
    public void OnlyTheLastRemovalOfAnyKindReleasesTheConnectionPoint()
    {
        events.OnClick += Click;
        events.OnPaint += Paint;
        events.OnClick -= Click;
        events.OnClick += Click;
        // Paint stays attached, so re-adding Click reuses the held connection point with no second
        // lookup.
        Assert.Equal(1, capture.Lookups);
        events.OnClick -= Click;
        events.OnPaint -= Paint;
        events.OnPaint += Paint;
        // Removing both kinds released the connection point, so adding Paint again looks it up a
        // second time.
        Assert.Equal(2, capture.Lookups);
        Fire("OnPaint");
        Assert.Equal(1, paints);
    }

    [Fact]
    public void DisposeDetachesTheHandlersThatRemain()
    {
        events.OnClick += Click;
        events.OnPaint += Paint;
        ((IDisposable)events).Dispose();
        Fire("OnClick");
        Fire("OnPaint");
        Assert.Equal(0, clicks + paints);
        Assert.Equal(0, capture.Sinks(typeof(ICaptureEvents)));
    }
}
