using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Public interface for the Attributes object, Provides access to the Attributes collection of an Image Control.
/// </summary>
[ComImport]
[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
[Guid("0C7AC109-3D8F-42E2-874D-D2D0C69E2F9F")]
public interface IAttributes : IEnumerable
{
    /// <summary>
    /// Provides the enumerator for the For Each syntax for Visual Basic. It is in the same layout as
    /// System.Collections.IEnumerator so it will duck type in other languages. <see cref="T:System.Collections.IEnumerator" />
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
    [DispId(-4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    new IEnumerator GetEnumerator();

    /// <summary>
    /// Clears all attributes
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Clear();

    /// <summary>
    /// Removes the specified attribute.
    /// </summary>
    /// <param name="Name">The attribute name to remove.</param>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Remove([In][MarshalAs(UnmanagedType.Struct)] object Name);

    /// <summary>
    /// Adds the specified attribute to the collection.
    /// </summary>
    /// <param name="Name">The name of the attribute to add.</param>
    /// <param name="Value">The value of the attribute.</param>
    /// <param name="Type">The type of the attribute value</param>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    void Add([In][MarshalAs(UnmanagedType.BStr)] string Name, [In][MarshalAs(UnmanagedType.Struct)] ref object Value, [In] tagDataType Type);
}
