using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Attributes Class
/// </summary>
[ComImport]
[TypeLibType(TypeLibTypeFlags.FCanCreate)]
[Guid("BA3876DE-D8A5-4998-AE2C-B9BF05AE022C")]
[ClassInterface(ClassInterfaceType.None)]
[ComConversionLoss]
public class AttributesClass : IAttributes, Attributes, IAttributesInternal, IEnumerable
{
    /// <summary>
    /// Provides the enumerator for the For Each syntax for Visual Basic. It is in the same layout as
    /// System.Collections.IEnumerator so it will duck type in other languages. <see cref="T:System.Collections.IEnumerator" />
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    [DispId(-4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    public extern virtual IEnumerator GetEnumerator();

    /// <summary>
    /// Clear attributes
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void Clear();

    /// <summary>
    /// Removes the specified attribute.
    /// </summary>
    /// <param name="Name">The attribute name to remove.</param>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void Remove([In][MarshalAs(UnmanagedType.Struct)] object Name);

    /// <summary>
    /// Adds the specified attribute to the collection.
    /// </summary>
    /// <param name="Name">The name of the attribute to add.</param>
    /// <param name="Value">The value of the attribute.</param>
    /// <param name="Type">The type of the attribute value</param>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void Add([In][MarshalAs(UnmanagedType.BStr)] string Name, [In][MarshalAs(UnmanagedType.Struct)] ref object Value, [In] tagDataType Type);

    /// <summary>
    /// The IntPtr is passed by value, so the callee can only write into memory the caller already
    /// owns.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void GetMap([Out] IntPtr __MIDL_0022);

    /// <summary>
    /// Returns bit depth, width and height together. It is reachable only through
    /// IAttributesInternal, an IUnknown-only interface that late binding cannot call.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void GetImgAttrs(out int nBitDepth, out int Width, out int Height);
}
