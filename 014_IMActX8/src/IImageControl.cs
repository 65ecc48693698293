using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace IMActX8;

/// <summary>
/// Public interface for the Image Control. Provides access to the Image Control methods.
/// </summary>
[ComImport]
[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
[Guid("7995D7FA-A379-499C-9247-682EC12C2E49")]
public interface IImageControl
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(45)]
    bool GetFileName();

    /// <summary>
    /// Performs a brightness conversion on the image.
    /// </summary>
    /// <param name="BrightValue">A value from -255 to 255, that controls the brightness level to be added to the image.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(52)]
    void Brightness([In] short BrightValue);

    /// <summary>
    /// Performs a inversion on the image.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(53)]
    void Invert();

    /// <summary>
    /// Performs a vertical mirror on the image.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(54)]
    void MirrorVertical();

    /// <summary>
    /// Performs a horizontal mirror on the image.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(55)]
    void MirrorHorizontal();

    /// <summary>
    /// Copies the whole or part of the image in memory file format, and removes it from the current display.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(56)]
    void ImageCut();

    /// <summary>
    /// Copies the whole or part of the image in memory file format.  The image will remain displayed.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(57)]
    void ImageCopy();

    /// <summary>
    /// Pastes a memory file format image into the current image if available.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(58)]
    void ImagePaste();

    /// <summary>
    /// Redraws the OCX.  After running any Image Control methods, this method can be used to refresh your display.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(59)]
    void RePaint();

    /// <summary>
    /// Prints the image.  When called from Visual Basic, displays the common dialog Print dialog box
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(60)]
    void PrintImage();

    /// <summary>
    /// This starts the staged print sequence of DispIds 61 to 63, which is separate from the single
    /// PrintImage call.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(61)]
    void PrintStart([In] bool SelectPrinter);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(62)]
    void PrintNextPage();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(63)]
    void PrintEndDoc();

    /// <summary>
    /// Rotates the image the specified amount of degrees.
    /// </summary>
    /// <param name="Degrees">The angle by which to rotate the image.</param>
    /// <param name="BackColor">The background color for the resulting images.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(64)]
    int Rotate([In] int Degrees, [ComAliasName("stdole.OLE_COLOR")][In] uint BackColor);

    /// <summary>
    /// Perform the specified image filter.
    /// </summary>
    /// <param name="FilterType">The type of filter to be performed.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(65)]
    void Filter([In] enumFilterTypes FilterType);

    /// <summary>
    /// The palette handle travels as an OLE_HANDLE, which is a 32-bit int in this signature.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(66)]
    void ReduceToPalette([ComAliasName("stdole.OLE_HANDLE")][In] int hPalette);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(67)]
    void ScaleImage([In] int newWidth, [In] int newHeight);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(68)]
    void Gamma([In] float GammaValue);

    /// <summary>
    /// Channel takes a Channels value. All (7) equals Red | Green | Blue (4 | 2 | 1).
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(69)]
    void Contrast([In] short Percentage, [In] short Median, [In] Channels Channel);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(70)]
    void CreateBitmap([In] int Width, [In] int Height, [In] short BitDepth);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(71)]
    void IncreaseTo([In] short BitDepth);

    /// <summary>
    /// nColors is a colour count, not the bit depth that IncreaseTo takes. For example, 256 colours
    /// fit in 8 bits per pixel, since 2^8 = 256.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(72)]
    void ReduceTo([In] int nColors, [In] bool GreyScale, [In] bool OptimizedPalette);

    /// <summary>
    /// SaveAttributes is an optional VARIANT. A C# caller can omit it, and the call then sends a
    /// missing argument.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(73)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string SaveAs([In][MarshalAs(UnmanagedType.BStr)] string FileName, [In][Optional][MarshalAs(UnmanagedType.Struct)] ref object SaveAttributes);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(74)]
    void Refresh();
    
    /// <summary>
    /// Loads an image from the specified picture object.
    /// </summary>
    /// <param name="pVal">What picture object to use.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(75)]
    void let_VBPicture([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp pVal);

    /// <summary>
    /// Sets the mousepointer icon to use.
    /// </summary>
    /// <param name="pVal">The icon object to use.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(-522)]
    void let_MouseIcon([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp pVal);

    /// <summary>
    /// Hidden from type browsers. piUnk is passed as a raw IUnknown.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(79)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnStartPage([In][MarshalAs(UnmanagedType.IUnknown)] object piUnk);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(80)]
    void OnEndPage();

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(81)]
    void SaveToStream();

    /// <summary>
    /// Kernel is a VARIANT, so a managed array passed here is marshalled as a SAFEARRAY.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(82)]
    void FilterLow([In] int Offset, [In] int Scale, [In][MarshalAs(UnmanagedType.Struct)] ref object Kernel);

    /// <summary>
    /// Captures a window and displays it as an image in the Image Control.
    /// </summary>
    /// <param name="hWnd">Window handle.</param>
    /// <param name="Options">The method to be used to capture the window.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(84)]
    void Capture([ComAliasName("stdole.OLE_HANDLE")][In] int hWnd, [In] short Options);

    /// <summary>
    /// get_Red and set_Red share DispId 85 and form one indexed property, told apart by the invoke
    /// kind.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(85)]
    int get_Red([In] short index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(85)]
    void set_Red([In] short index, [In] int pVal);

    /// <summary>
    /// Green is hidden from property browsers like Blue, while Red is not. Its get and set share
    /// DispId 86.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
    [DispId(86)]
    [SpecialName]
    int get_Green([In] short index);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(86)]
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
    [SpecialName]
    void set_Green([In] short index, [In] int pVal);

    /// <summary>
    /// The get and set share DispId 87 and take the same short index as Red and Green.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
    [DispId(87)]
    [SpecialName]
    int get_Blue([In] short index);
    
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(87)]
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable)]
    [SpecialName]
    void set_Blue([In] short index, [In] int pVal);

    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(88)]
    void Crop([In] int Left, [In] int Top, [In] int Right, [In] int Bottom);

    /// <summary>
    /// SrcImage is marshalled as IDispatch, so it must be a dispatch object. The other five
    /// VARIANTs may be omitted.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(90)]
    void Merge([In][MarshalAs(UnmanagedType.IDispatch)] object SrcImage, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object xOffset, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object yOffset, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Options, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Transparency, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object TransparentRGB);

    /// <summary>
    /// The row data comes back as a VARIANT. Start and Len are optional VARIANTs.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(91)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object GetRow([In] int Row, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Start, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Len);

    /// <summary>
    /// Bits is a by-ref VARIANT, and only Start may be omitted.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(92)]
    void SetRow([In] int Row, [In][MarshalAs(UnmanagedType.Struct)] ref object Bits, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Start);

    /// <summary>
    /// Both arguments are optional VARIANTs, so the method can be called with none.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(93)]
    void Deskew([In][MarshalAs(UnmanagedType.Struct)][Optional] ref object Quality, [In][MarshalAs(UnmanagedType.Struct)][Optional] ref object BgColor);
}
