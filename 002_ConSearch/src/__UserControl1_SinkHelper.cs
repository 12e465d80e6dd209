/*
 * Receives the control's events through a COM connection point.
 */
using System.Runtime.InteropServices;

namespace Con_Search
{
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __UserControl1_SinkHelper : __UserControl1
    {
        internal __UserControl1_SinkHelper()
        {
            m_dwCookie = 0;
        }

        /// <summary>
        /// Holds the cookie that identifies this sink's connection; the constructor starts it at
        /// zero.
        /// </summary>
        public int m_dwCookie;
    }
}
