/*
 * Declares the hidden dual interface of the control. Because it is dual, CreateIndex can be called
 * either through the vtable or through IDispatch by its dispatch id.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Con_Search
{
    [ComImport]
    [Guid("E613EC27-9A95-4A01-B7EE-2F6404AF2AE1")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _UserControl1
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1610809347)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object CreateIndex();
    }
}
