/*
 * Declares the .NET binding for a native COM image control, and no managed state is kept.
 * ImageControlClass marks every method extern, so each call goes through the runtime to the native
 * object, picked by its DispId. Events come back through the two source interfaces named on the
 * class: _IImageControlEvents, a dispatch-only sink whose callbacks match the handler delegates of
 * the same names, and _IImageControlImgChanged, an IUnknown-based sink with one notification. The
 * enums name the integer codes the control works with; enumFilterTypes feeds Filter, and
 * MergeFlags appears in Dummy.
 */
namespace IMActX8
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 2 marks the coclass as creatable, and ClassInterface 0 means no class interface
    /// is generated, so callers work through the implemented interfaces. The ComSourceInterfaces
    /// string holds the event interface names, separated by null characters and ending in a double
    /// null. With ComImport and the Guid, `new ImageControlClass()` creates the native object by
    /// that CLSID.
    /// </summary>
    [TypeLibType((short) 2), Guid("78E2413E-4B39-41D0-AC5A-910ABA9BD8DF"), ClassInterface((short) 0), ComSourceInterfaces("IMActX8._IImageControlEvents\0IMActX8._IImageControlImgChanged\0\0"), ComImport]
    public class ImageControlClass : IImageControl, IMActX8.ImageControl, _IImageControlEvents_Event, IImvbCtrlFactory, IImageInternal, _IImageControlImgChanged_Event
    {
        /// <summary>
        /// Returns a bool, not a string, so no file name comes back through this signature.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFileName();
        [DispId(0x34), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Brightness([In] short BrightValue);
        /// <summary>
        /// These methods have no body, so the DispId alone decides which native member runs.
        /// Changing one number silently calls a different operation, or fails at run time.
        /// </summary>
        [DispId(0x35), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Invert();
        [DispId(0x36), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void MirrorVertical();
        [DispId(0x37), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void MirrorHorizontal();
        [DispId(0x38), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ImageCut();
        [DispId(0x39), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ImageCopy();
        [DispId(0x3a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ImagePaste();
        [DispId(0x3b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RePaint();
        /// <summary>
        /// DispId 60 is decimal, the same as 0x3c, so it fits between 0x3b and 0x3d.
        /// </summary>
        [DispId(60), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void PrintImage();
        [DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void PrintStart([In] bool SelectPrinter);
        [DispId(0x3e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void PrintNextPage();
        [DispId(0x3f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void PrintEndDoc();
        /// <summary>
        /// BackColor is an OLE_COLOR, packed as 0x00BBGGRR, so pure red is 0x000000FF and pure blue
        /// is 0x00FF0000.
        /// </summary>
        [DispId(0x40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int Rotate([In] int Degrees, [In, ComAliasName("stdole.OLE_COLOR")] uint BackColor);
        [DispId(0x41), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Filter([In] IMActX8.enumFilterTypes FilterType);
        [DispId(0x42), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ReduceToPalette([In, ComAliasName("stdole.OLE_HANDLE")] int hPalette);
        [DispId(0x43), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ScaleImage([In] int newWidth, [In] int newHeight);
        [DispId(0x44), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Gamma([In] float GammaValue);
        [DispId(0x45), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Contrast([In] short Percentage, [In] short Median, [In] IMActX8.Channels Channel);
        /// <summary>
        /// DispId 70 is 0x46, so the numbering stays in order.
        /// </summary>
        [DispId(70), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CreateBitmap([In] int Width, [In] int Height, [In] short BitDepth);
        [DispId(0x47), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void IncreaseTo([In] short BitDepth);
        [DispId(0x48), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ReduceTo([In] int nColors, [In] bool GreyScale, [In] bool OptimizedPalette);
        /// <summary>
        /// The returned BSTR is marshalled to a string. SaveAttributes is an optional VARIANT
        /// passed by reference; pass Type.Missing to leave it out.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0x49), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string SaveAs([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object SaveAttributes);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x4a)]
        public virtual extern void Refresh();
        /// <summary>
        /// The let_ prefix makes this a by-value property put, unlike a by-reference set. No
        /// matching getter is declared here for either property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x4b)]
        public virtual extern void let_VBPicture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp pVal);
        /// <summary>
        /// DispId -522 is the standard OLE stock dispatch ID for MouseIcon.
        /// </summary>
        [SpecialName, DispId(-522), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void let_MouseIcon([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp pVal);
        /// <summary>
        /// TypeLibFunc 0x40 is the hidden flag, so type-library browsers do not list this method or
        /// OnEndPage. The page object comes in as a raw IUnknown.
        /// </summary>
        [TypeLibFunc(0x40), DispId(0x4f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnStartPage([In, MarshalAs(UnmanagedType.IUnknown)] object piUnk);
        /// <summary>
        /// DispId 80 is 0x50.
        /// </summary>
        [TypeLibFunc(0x40), DispId(80), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnEndPage();
        [DispId(0x51), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SaveToStream();
        /// <summary>
        /// Kernel is passed as a VARIANT by reference. Offset and Scale are plain ints with no
        /// default.
        /// </summary>
        [DispId(0x52), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void FilterLow([In] int Offset, [In] int Scale, [In, MarshalAs(UnmanagedType.Struct)] ref object Kernel);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x54)]
        public virtual extern void Capture([In, ComAliasName("stdole.OLE_HANDLE")] int hWnd, [In] short Options);
        /// <summary>
        /// get_Red and set_Red share DispId 0x55 and are marked SpecialName, which makes them one
        /// indexed property keyed by a short index.
        /// </summary>
        [SpecialName, DispId(0x55), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_Red([In] short index);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x55)]
        public virtual extern void set_Red([In] short index, [In] int pVal);
        /// <summary>
        /// TypeLibFunc 0x400 marks the Green and Blue accessors as nonbrowsable. Red does not carry
        /// this flag.
        /// </summary>
        [DispId(0x56), TypeLibFunc(0x400), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName]
        public virtual extern int get_Green([In] short index);
        [DispId(0x56), TypeLibFunc(0x400), SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void set_Green([In] short index, [In] int pVal);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x57), TypeLibFunc(0x400)]
        public virtual extern int get_Blue([In] short index);
        [DispId(0x57), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x400), SpecialName]
        public virtual extern void set_Blue([In] short index, [In] int pVal);
        /// <summary>
        /// Crop takes four edge coordinates, not an origin plus a size.
        /// </summary>
        [DispId(0x58), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Crop([In] int Left, [In] int Top, [In] int Right, [In] int Bottom);
        /// <summary>
        /// DispId 90 is 0x5a. Only SrcImage is required, and it is marshalled as IDispatch. The
        /// five optional VARIANTs can each be omitted with Type.Missing.
        /// </summary>
        [DispId(90), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Merge([In, MarshalAs(UnmanagedType.IDispatch)] object SrcImage, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object xOffset, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object yOffset, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Options, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Transparency, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object TransparentRGB);
        /// <summary>
        /// The row comes back as a VARIANT boxed in object. Callers must cast it to whatever type
        /// the native side puts there.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x5b)]
        public virtual extern object GetRow([In] int Row, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Start, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Len);
        /// <summary>
        /// Bits is a required VARIANT by reference, while Start may be omitted.
        /// </summary>
        [DispId(0x5c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetRow([In] int Row, [In, MarshalAs(UnmanagedType.Struct)] ref object Bits, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Start);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x5d)]
        public virtual extern void Deskew([In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Quality, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object BgColor);
        /// <summary>
        /// GetImgHandle has no DispId, so it can only be reached by binding through the interface's
        /// vtable. The value comes back through the out int, not a return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void GetImgHandle(out int __MIDL_0020);
        /// <summary>
        /// TypeLibFunc 0x40 hides this member. It is the only signature here that takes MergeFlags
        /// directly, passed by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(0x40)]
        public virtual extern void Dummy([In] ref IMActX8.MergeFlags __MIDL_0021);
    }

    /// <summary>
    /// InterfaceType 2 makes this a dispatch-only interface, and TypeLibType 0x1000 marks it
    /// dispatchable. The control raises each event by calling Invoke with these DispIds, so
    /// renumbering breaks delivery. PreserveSig keeps the void signatures as declared.
    /// </summary>
    [Guid("EB8B6427-05E6-41ED-A480-74445AD48806"), ComImport, TypeLibType((short) 0x1000), InterfaceType((short) 2)]
    public interface _IImageControlEvents
    {
        [PreserveSig, DispId(1)]
        void Status([In] int Percentage);
        [PreserveSig, DispId(2)]
        void Click();
        [DispId(3), PreserveSig]
        void DblClick();
        /// <summary>
        /// Button and Shift come as shorts, and X and Y as floats, so coordinates may be
        /// fractional.
        /// </summary>
        [PreserveSig, DispId(4)]
        void MouseMove([In] short Button, [In] short Shift, [In] float X, [In] float Y);
        [PreserveSig, DispId(5)]
        void MouseDown([In] short Button, [In] short Shift, [In] float X, [In] float Y);
        [PreserveSig, DispId(6)]
        void MouseUp([In] short Button, [In] short Shift, [In] float X, [In] float Y);
        [DispId(7), PreserveSig]
        void Paint();
        [DispId(8), PreserveSig]
        void Scroll([In] float ScaleLeft, [In] float ScaleTop);
        [DispId(9), PreserveSig]
        void Select([In] float X1, [In] float Y1, [In] float X2, [In] float Y2);
        [PreserveSig, DispId(10)]
        void KeyDown([In] short KeyCode, [In] short Shift);
        [DispId(11), PreserveSig]
        void KeyPress([In] short KeyAscii);
        [PreserveSig, DispId(12)]
        void KeyUp([In] short KeyCode, [In] short Shift);
        /// <summary>
        /// DispId -609 is the standard OLE dispatch ID for ReadyStateChange.
        /// </summary>
        [DispId(-609), PreserveSig]
        void ReadyStateChange();
    }

    /// <summary>
    /// The handler delegates are marked ComVisible(false), so they stay out of COM type
    /// information. Each parameter list matches the sink method of the same name, and a handler of
    /// a different shape cannot be attached.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IImageControlEvents_ClickEventHandler();

    [ComVisible(false)]
    public delegate void _IImageControlEvents_DblClickEventHandler();

    [ComVisible(false)]
    public delegate void _IImageControlEvents_KeyDownEventHandler([In] short KeyCode, [In] short Shift);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_KeyPressEventHandler([In] short KeyAscii);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_KeyUpEventHandler([In] short KeyCode, [In] short Shift);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_MouseDownEventHandler([In] short Button, [In] short Shift, [In] float X, [In] float Y);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_MouseMoveEventHandler([In] short Button, [In] short Shift, [In] float X, [In] float Y);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_MouseUpEventHandler([In] short Button, [In] short Shift, [In] float X, [In] float Y);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_PaintEventHandler();

    [ComVisible(false)]
    public delegate void _IImageControlEvents_ReadyStateChangeEventHandler();

    [ComVisible(false)]
    public delegate void _IImageControlEvents_ScrollEventHandler([In] float ScaleLeft, [In] float ScaleTop);

    [ComVisible(false)]
    public delegate void _IImageControlEvents_SelectEventHandler([In] float X1, [In] float Y1, [In] float X2, [In] float Y2);

    /// <summary>
    /// Percentage arrives as an int, and its range is not fixed by this signature.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IImageControlEvents_StatusEventHandler([In] int Percentage);

    /// <summary>
    /// InterfaceType 1 makes this an IUnknown-only interface, so calls bind by vtable slot.
    /// Reordering or adding methods would shift ImgChanged to the wrong slot.
    /// </summary>
    [Guid("AF126BFE-271E-4C25-B76E-CD0E1B1D1363"), ComImport, InterfaceType((short) 1)]
    public interface _IImageControlImgChanged
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImgChanged();
    }

    /// <summary>
    /// This delegate has no parameters, matching ImgChanged, so the handler receives no detail
    /// about the change.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IImageControlImgChanged_ImgChangedEventHandler();

    /// <summary>
    /// No values are given, so NoScale is 0, MaintainAspect is 1 and Stretch is 2.
    /// </summary>
    public enum enumAutoScale
    {
        NoScale,
        MaintainAspect,
        Stretch
    }

    /// <summary>
    /// The values run 0 through 5, from None to Group4.
    /// </summary>
    public enum enumCompression
    {
        None,
        LZW,
        Huffman,
        Packbits,
        Group3,
        Group4
    }

    public enum enumDitherMethod
    {
        NoDither,
        Bayer,
        Burkes,
        Floyd
    }

    /// <summary>
    /// HorizontalEdge is 6 and LaPlaceSharpen is set to 8, so 7 has no name. A cast such as
    /// (enumFilterTypes)7 still compiles and passes to Filter unchecked.
    /// </summary>
    public enum enumFilterTypes
    {
        Sharpen,
        Blur,
        Emboss,
        EdgeDetect1,
        EdgeDetect2,
        VerticalEdge,
        HorizontalEdge,
        LaPlaceSharpen = 8
    }

    /// <summary>
    /// Values count up from 0, so Custom is 13.
    /// </summary>
    public enum enumMousePointer
    {
        Default,
        Arrow,
        Cross,
        IBeam,
        Icon,
        SizeAll,
        SizeNESW,
        SizeNS,
        SizeNWSW,
        SizeWE,
        UpArrow,
        HourGlass,
        NoDrop,
        Custom
    }

    /// <summary>
    /// Values run 0 to 2, with Prompt as 2.
    /// </summary>
    public enum enumOverwrite
    {
        No,
        Yes,
        Prompt
    }

    /// <summary>
    /// Values run 0 to 3, with AntiAlias as 3.
    /// </summary>
    public enum enumScaleMethod
    {
        DeleteBits,
        AndBits,
        OrBits,
        AntiAlias
    }

    /// <summary>
    /// Each member is a single bit, so values combine with a bitwise OR. For example, Trans |
    /// ImgXOR gives 0x80100. The enum lacks [Flags], so ToString on that combination prints 524544,
    /// not member names.
    /// </summary>
    public enum MergeFlags
    {
        Trans = 0x100,
        Trans2 = 0x200,
        TransIdx = 0x400,
        TransIdxArray = 0x800,
        ApplyAlpha = 0x1000,
        ColorToAlpha = 0x2000,
        ImgReplace = 0x10000,
        ImgAnd = 0x20000,
        ImgOR = 0x40000,
        ImgXOR = 0x80000
    }

    /// <summary>
    /// Members are powers of two from 1 to 0x200, with no zero member. A default(tagDataType) of 0
    /// matches no name.
    /// </summary>
    public enum tagDataType
    {
        IMBinary = 1,
        IMChar = 2,
        IMInt8 = 4,
        IMInt16 = 8,
        IMInt32 = 0x10,
        IMRational = 0x20,
        IMFloat = 0x40,
        IMDouble = 0x80,
        IMString = 0x100,
        IMBool = 0x200
    }
}
