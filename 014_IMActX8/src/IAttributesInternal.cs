/*
 * Declares a hidden COM interface derived only from IUnknown. Callers bind to it by vtable
 * position rather than through IDispatch names.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Internal interface for Attributes object.
/// </summary>
[ComImport]
[ComConversionLoss]
[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
[Guid("98D8DC2B-AB60-4564-8A0B-C5930B1E8F94")]
[TypeLibType(TypeLibTypeFlags.FHidden)]
public interface IAttributesInternal
{
    /// <summary>
    /// Vtable slots follow declaration order, so GetMap must stay ahead of GetImgAttrs.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    void GetMap([Out] IntPtr __MIDL_0022);

    /// <summary>
    /// Returns bit depth, width and height together through out parameters.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    void GetImgAttrs(out int nBitDepth, out int Width, out int Height);
}
