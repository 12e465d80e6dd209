using System.Runtime.InteropServices;

namespace Con_Search
{
    /// <summary>
    /// The coclass interface through which a caller creates the control.
    /// </summary>
    [ComImport]
    [Guid("E613EC27-9A95-4A01-B7EE-2F6404AF2AE1")]
    [CoClass(typeof(UserControl1Class))]
    public interface UserControl1 : _UserControl1, __UserControl1_Event
    {
    }
}
