/*
 * Checks that the control's event wrapper can be created and disposed, and that it is refused for
 * other objects.
 */
using System;
using ComStandIn;
using Con_Search;
using Xunit;

public class SearchControlEventsTests
{
    [Fact]
    public void TheHookupIsMadeOnTheControlAndDisposed()
    {
        __UserControl1_Event events = Component.Events<__UserControl1_Event>(new Component(typeof(__UserControl1)));
        ((IDisposable)events).Dispose();
    }

    [Fact]
    public void AnObjectThatIsNoConnectionPointContainerIsRefused()
    {
        // A plain object is no connection-point container, so creating the wrapper must throw.
        Assert.Throws<InvalidCastException>(() => Component.Events<__UserControl1_Event>(new object()));
    }
}
