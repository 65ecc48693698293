/*
 * Declares a COM-imported class whose members have no managed body. The runtime forwards each call
 * to the registered COM object with this GUID.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Attribute Class
/// </summary>
[ComImport]
[Guid("D8504F17-2D3D-4C08-B805-55342C4C2E77")]
[ClassInterface(ClassInterfaceType.None)]
public class AttributeClass : IAttribute, Attribute, _IImageControlImgChanged
{
    /// <summary>
    /// Loads the attributes name.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    public extern virtual void Load();

    /// <summary>
    /// Implements the _IImageControlImgChanged member. As with Load, the work happens in the COM
    /// object.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    public extern virtual void ImgChanged();
}
