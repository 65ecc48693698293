using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Interface derived from Attribute, passed as an argument to the ImgChanged event.
/// </summary>
[ComImport]
[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
[Guid("9043509D-595A-4AD1-B80A-69A829B3EBB8")]
public interface IAttribute
{
    /// <summary>
    /// Loads the attributes name.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(6)]
    void Load();
}
