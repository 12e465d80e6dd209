using System.Runtime.InteropServices;

namespace Con_Search
{
    /// <summary>
    /// Managed face of __UserControl1, served by __UserControl1_EventProvider; it has no events.
    /// </summary>
    [ComEventInterface(typeof(__UserControl1), typeof(__UserControl1_EventProvider))]
    [ComVisible(false)]
    public interface __UserControl1_Event
    {
    }
}
