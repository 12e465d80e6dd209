/*
 * Exposes a COM control class to managed code. Each call on it is routed by the runtime through
 * COM to the registered object, and its events arrive through the source interface.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Con_Search
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("Con_Search.__UserControl1\0\0")]
    [Guid("9E36E4B2-9209-41AF-AC82-B235B48C4AC9")]
    public class UserControl1Class : _UserControl1, UserControl1, __UserControl1_Event
    {
        /// <summary>
        /// Implemented by the runtime, not here; the VARIANT result is converted to an object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809347)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object CreateIndex();
    }
}
