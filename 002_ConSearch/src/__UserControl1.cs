using System.Runtime.InteropServices;

namespace Con_Search
{
    /// <summary>
    /// The control's event (source) interface. Its Guid is the one that
    /// __UserControl1_EventProvider.Init looks up; the control declares no events.
    /// </summary>
    [ComImport]
    [Guid("A391305D-C508-4C5B-8506-59DAF7334314")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface __UserControl1
    {
    }
}
