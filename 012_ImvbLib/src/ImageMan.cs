#pragma warning disable 1591

namespace ImvbLib
{
    /// <summary>
    /// Coclass interface of the image control: the control's default interface joined with its
    /// event interface, so that New ImageMan() makes an ImageManClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("B05F3D12-B5FD-11D2-B2D6-0000F87AE18C")]
    [System.Runtime.InteropServices.CoClass(typeof(ImageManClass))]
    public interface ImageMan : _DImvb, _DImvbEvents_Event
    {
    }

    /// <summary>
    /// Event interface of the control's coclass. ImageManClass declares no events, so this
    /// interface holds none.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    [System.Runtime.InteropServices.TypeLibType(((short)(16)))]
    public interface _DImvbEvents_Event
    {
    }
}
#pragma warning restore 1591
