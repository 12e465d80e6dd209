/*
 * Tests the PostScan event on the scanner event interface through the wrapper from
 * Component.Events. It checks that the raised argument reaches the handler, and that detaching the
 * last handler lets a later add attach again.
 */
using System;
using BriteNo;
using ComStandIn;
using Xunit;

public class ScannerEventsTests : IDisposable
{
    private readonly Component scanner = new Component(typeof(_IVintaSoftTwainEvents));
    private readonly _IVintaSoftTwainEvents_Event events;
    private int flag = -1;

    public ScannerEventsTests()
    {
        events = Component.Events<_IVintaSoftTwainEvents_Event>(scanner);
    }

    // A connection point left held would be finalized after the stand-in at exit, which crashes Mono.
    public void Dispose()
    {
        ((IDisposable)events).Dispose();
    }

    private void PostScan(int value) { flag = value; }

    [Fact]
    public void PostScanHandsTheFlagToTheHandler()
    {
        events.PostScan += PostScan;
        scanner.Fire(typeof(_IVintaSoftTwainEvents), "PostScan", 7);
        Assert.Equal(7, flag);
    }

    [Fact]
    public void TheLastRemovalReleasesTheConnectionPointAndALaterAddWorks()
    {
        events.PostScan += PostScan;
        events.PostScan -= PostScan;
        scanner.Fire(typeof(_IVintaSoftTwainEvents), "PostScan", 1);
        // With no handler attached, the fire is lost and flag keeps its initial -1.
        Assert.Equal(-1, flag);
        events.PostScan += PostScan;
        scanner.Fire(typeof(_IVintaSoftTwainEvents), "PostScan", 2);
        Assert.Equal(2, flag);
        // One lookup for the first add, then a second one after the removal released the
        // connection point.
        Assert.Equal(2, scanner.Lookups);
    }
}
