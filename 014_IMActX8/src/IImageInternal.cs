/*
 * Declares a hidden IUnknown-based COM interface whose two methods bind by vtable position, in
 * declaration order.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Internal interface for Image object
/// </summary>
[ComImport]
[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
[TypeLibType(TypeLibTypeFlags.FHidden)]
[Guid("30BFD386-3E50-4F3E-8D0B-64460F8AF35F")]
public interface IImageInternal
{
    /// <summary>
    /// The image handle comes back as a 32-bit int out parameter.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    void GetImgHandle(out int __MIDL_0020);

    /// <summary>
    /// Hidden from type-library browsers; it takes MergeFlags by reference.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void Dummy([In] ref MergeFlags __MIDL_0021);
}
