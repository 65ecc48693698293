/*
 * Declares the managed side of a COM image control: a creatable coclass, its IDispatch-only method
 * interface, its outgoing event interface, handler delegates matching those events, and the
 * enumerations its members take. Managed code creates ImageManClass, whose extern members have no
 * body; the runtime forwards each call to the COM object by the member's DispId, and every DispId
 * on the class equals the one on the matching _DImvb member. Events run the other way: the object
 * calls the _DImvbEvents methods by DispId, and the class names that interface as its event
 * source. Warning 1591, missing XML documentation, is silenced across the declarations and
 * restored at the end.
 */
#pragma warning disable 1591

namespace ImvbLib
{
    /// <summary>
    /// ComImport with this Guid makes new ImageManClass() ask COM to create the object registered
    /// under that class id rather than allocate a managed instance. TypeLibType 6 combines the
    /// type-library flags for creatable (2) and licensed (4). ClassInterface(0) means no class
    /// interface is generated, so callers reach the members only through the interfaces listed on
    /// the declaration. The ComSourceInterfaces string names the event interface and ends in the
    /// NUL terminators that the attribute's list format expects.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(((short)(6)))]
    [System.Runtime.InteropServices.Guid("B05F3D14-B5FD-11D2-B2D6-0000F87AE18C")]
    [System.Runtime.InteropServices.ClassInterface(((short)(0)))]
    [System.Runtime.InteropServices.ComSourceInterfaces("ImvbLib._DImvbEvents\0\0")]
    public class ImageManClass : ImvbLib._DImvb, ImvbLib.ImageMan, ImvbLib._DImvbEvents_Event
    {
        
        // Methods
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual short get_Red(short index);

        /// <summary>
        /// get_Red and set_Red share DispId 82, so both address one indexed member of the COM
        /// object; index picks the entry and p1 is the value written, both carried as 16-bit
        /// integers. SpecialName marks them as accessor methods, so C# callers use these names
        /// directly, for example set_Red(3, 255) and then get_Red(3). Nothing on the managed side
        /// checks index against a palette size, so an out-of-range index is the object's to handle.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void set_Red(short index, short p1);

        /// <summary>
        /// Same shape as the red pair, on DispId 83; the getter takes only the index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual short get_Green(short index);

        /// <summary>
        /// Writes p1 into the green entry at index through DispId 83, the id the getter uses too.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void set_Green(short index, short p1);

        /// <summary>
        /// Blue getter on DispId 84; like the red and green getters it returns a 16-bit value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual short get_Blue(short index);

        /// <summary>
        /// Blue setter on DispId 84, completing the three channel pairs at 82, 83 and 84.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void set_Blue(short index, short p1);

        /// <summary>
        /// DispId -550 is the standard OLE dispatch id for Refresh, so a container that calls the
        /// stock Refresh member reaches this method; _DImvb carries the same id.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-550)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Refresh();

        /// <summary>
        /// The 16-bit Value goes to the object unchanged; no range is checked before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(56)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Brightness(short Value);

        [System.Runtime.InteropServices.DispIdAttribute(57)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void PrintImage();

        /// <summary>
        /// nColors crosses as a 16-bit integer, so a caller holding a larger int must narrow it
        /// first; for example 256 fits, while 40000 does not fit in a short.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(58)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void IncreaseTo(short nColors);

        [System.Runtime.InteropServices.DispIdAttribute(59)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Invert();

        /// <summary>
        /// The two bool arguments are sent through IDispatch, where a .NET bool becomes a
        /// VARIANT_BOOL, true as -1 and false as 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ReduceTo(short nColors, bool bGreyScale, bool bOptimizedPalette);

        [System.Runtime.InteropServices.DispIdAttribute(61)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void MirrorVertical();

        [System.Runtime.InteropServices.DispIdAttribute(62)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void MirrorHorizontal();

        [System.Runtime.InteropServices.DispIdAttribute(63)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ImageCut();

        [System.Runtime.InteropServices.DispIdAttribute(64)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ImageCopy();

        [System.Runtime.InteropServices.DispIdAttribute(65)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ImagePaste();

        /// <summary>
        /// Both the file name and the result cross as BSTRs; a null managed string is sent as a
        /// null BSTR rather than an empty one.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(66)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual string SaveAs([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SaveFileName);

        /// <summary>
        /// Gamma is passed as a 4-byte float; a double value must be narrowed by the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(67)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Gamma(float Gamma);

        [System.Runtime.InteropServices.DispIdAttribute(68)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void RePaint();

        /// <summary>
        /// Width and height cross as 32-bit integers with no check on the managed side for zero or
        /// negative sizes.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(69)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ScaleImage(int nNewWidth, int nNewHeight);

        /// <summary>
        /// Takes no arguments and returns the object's bool result as is.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(70)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual bool GetFilename();

        [System.Runtime.InteropServices.DispIdAttribute(71)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void PaintImage();

        /// <summary>
        /// The enum crosses as its int value, so enumFilter.Blur sends 1; a cast such as
        /// (enumFilter)7 still compiles and is sent as 7 even though no member has that value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(72)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Filter(ImvbLib.enumFilter nFilter);

        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals Kernel as a VARIANT, so a managed
        /// int[] arrives as a SAFEARRAY of 4-byte integers inside it; its size and shape are not
        /// checked here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(73)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void FilterLow(int Offset, int Scale, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Kernel);

        /// <summary>
        /// Channel takes enumChannels, whose values are single bits, so enumChannels.Red |
        /// enumChannels.Green sends 6 and enumChannels.All sends 7.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(74)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void Contrast(short Percentage, short Median, ImvbLib.enumChannels Channel);

        /// <summary>
        /// Width and Height are 32-bit, BitDepth is 16-bit; none of them is validated before the
        /// call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(75)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void CreateBitmap(int Width, int Height, short BitDepth);

        /// <summary>
        /// ComAliasName only records the type-library alias OLE_HANDLE; the handle itself crosses
        /// as a plain 32-bit integer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(76)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void ReduceToPalette([System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")] int hPalette);

        /// <summary>
        /// The declarations of PrintStart, PrintNextPage and PrintEndDoc enforce no order among
        /// them; any sequencing is up to the COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(77)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void PrintStart(bool bSelectPrinter);

        [System.Runtime.InteropServices.DispIdAttribute(78)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void PrintNextPage();

        [System.Runtime.InteropServices.DispIdAttribute(79)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void PrintEndDoc();

        /// <summary>
        /// OLE_COLOR uses the COLORREF byte layout 0x00BBGGRR, so pure blue is 0x00FF0000 and white
        /// is 0x00FFFFFF. The int result is passed back unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(80)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual int Rotate(int Degrees, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_COLOR")] uint rgbBackColor);

        /// <summary>
        /// DispId -552 is the standard OLE dispatch id for AboutBox, the same id given on _DImvb.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public extern virtual void AboutBox();
    }
    
    // Constants
    public enum MousePointerConstants : int
    {
        
        /// <summary>
        /// The pointer values run 0 through 13 with no gaps; the enum is not marked [Flags], so
        /// combining members with | yields no named value.
        /// </summary>
        Default = 0,
        
        Arrow = 1,
        
        Cross = 2,
        
        IBeam = 3,
        
        Icon = 4,
        
        SizeAll = 5,
        
        SizeNESW = 6,
        
        SizeNS = 7,
        
        SizeNWSW = 8,
        
        SizeWE = 9,
        
        UpArrow = 10,
        
        HourGlass = 11,
        
        NoDrop = 12,
        
        /// <summary>
        /// Custom is the last value, 13, one past HourGlass and NoDrop.
        /// </summary>
        Custom = 13,
    }

    /// <summary>
    /// InterfaceType 2 makes this an IDispatch-only interface, so every call goes through
    /// IDispatch::Invoke with the member's DispId; reordering members therefore changes nothing at
    /// run time, while changing a DispId sends the call to a different COM member. TypeLibType 4096
    /// is the dispatchable flag. ImageManClass implements this interface with identical DispIds.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.InterfaceType(((short)(2)))]
    [System.Runtime.InteropServices.TypeLibType(((short)(4096)))]
    [System.Runtime.InteropServices.Guid("B05F3D12-B5FD-11D2-B2D6-0000F87AE18C")]
    public interface _DImvb
    {
        /// <summary>
        /// Indexed color getters take the index alone; the matching setters add the new value as
        /// the last argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short get_Red(short index);
        
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_Red(short index, short p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short get_Green(short index);
        
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_Green(short index, short p1);
        
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        short get_Blue(short index);
        
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_Blue(short index, short p1);

        [System.Runtime.InteropServices.DispIdAttribute(-550)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Refresh();

        [System.Runtime.InteropServices.DispIdAttribute(56)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Brightness(short Value);

        [System.Runtime.InteropServices.DispIdAttribute(57)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PrintImage();

        [System.Runtime.InteropServices.DispIdAttribute(58)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void IncreaseTo(short nColors);

        [System.Runtime.InteropServices.DispIdAttribute(59)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Invert();

        [System.Runtime.InteropServices.DispIdAttribute(60)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReduceTo(short nColors, bool bGreyScale, bool bOptimizedPalette);

        [System.Runtime.InteropServices.DispIdAttribute(61)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MirrorVertical();

        [System.Runtime.InteropServices.DispIdAttribute(62)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MirrorHorizontal();

        [System.Runtime.InteropServices.DispIdAttribute(63)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ImageCut();

        [System.Runtime.InteropServices.DispIdAttribute(64)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ImageCopy();

        [System.Runtime.InteropServices.DispIdAttribute(65)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ImagePaste();

        /// <summary>
        /// SaveAs is the one member here whose return and argument are explicitly marshaled as
        /// BSTR, matching the class declaration.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.InteropServices.DispIdAttribute(66)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        string SaveAs([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SaveFileName);

        [System.Runtime.InteropServices.DispIdAttribute(67)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Gamma(float Gamma);

        [System.Runtime.InteropServices.DispIdAttribute(68)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RePaint();

        [System.Runtime.InteropServices.DispIdAttribute(69)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ScaleImage(int nNewWidth, int nNewHeight);

        [System.Runtime.InteropServices.DispIdAttribute(70)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool GetFilename();

        [System.Runtime.InteropServices.DispIdAttribute(71)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PaintImage();

        [System.Runtime.InteropServices.DispIdAttribute(72)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Filter(ImvbLib.enumFilter nFilter);

        /// <summary>
        /// Kernel is typed object, so any value that converts to a VARIANT is accepted at compile
        /// time; a wrong shape only shows up when the object processes it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(73)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void FilterLow(int Offset, int Scale, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Kernel);

        [System.Runtime.InteropServices.DispIdAttribute(74)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Contrast(short Percentage, short Median, ImvbLib.enumChannels Channel);

        [System.Runtime.InteropServices.DispIdAttribute(75)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CreateBitmap(int Width, int Height, short BitDepth);

        [System.Runtime.InteropServices.DispIdAttribute(76)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReduceToPalette([System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")] int hPalette);

        [System.Runtime.InteropServices.DispIdAttribute(77)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PrintStart(bool bSelectPrinter);

        [System.Runtime.InteropServices.DispIdAttribute(78)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PrintNextPage();

        [System.Runtime.InteropServices.DispIdAttribute(79)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void PrintEndDoc();

        /// <summary>
        /// Only Rotate and SaveAs return a value besides the color getters and GetFilename; the
        /// others are void.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(80)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int Rotate(int Degrees, [System.Runtime.InteropServices.ComAliasName("stdole.OLE_COLOR")] uint rgbBackColor);

        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    /// <summary>
    /// ComVisible(false) keeps these delegate types out of anything exported to COM; they exist for
    /// managed handlers only, and each parameter list matches the same-named method of
    /// _DImvbEvents.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_ClickEventHandler();

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_DblClickEventHandler();

    /// <summary>
    /// KeyCode is by reference, so a handler's assignment travels back to the caller, while Shift
    /// is passed by value and a change to it stays local.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_KeyDownEventHandler(ref short KeyCode, short Shift);

    /// <summary>
    /// KeyAscii is by reference, so the handler can change the value the caller sees after the
    /// event returns.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_KeyPressEventHandler(ref short KeyAscii);

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_KeyUpEventHandler(ref short KeyCode, short Shift);

    /// <summary>
    /// All four mouse arguments are by reference; Button and Shift are 16-bit, X and Y are 4-byte
    /// floats.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_MouseDownEventHandler(ref short Button, ref short Shift, ref float X, ref float Y);

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_MouseMoveEventHandler(ref short Button, ref short Shift, ref float X, ref float Y);

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_MouseUpEventHandler(ref short Button, ref short Shift, ref float X, ref float Y);

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_PaintEventHandler();

    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_ReadyStateChangeEventHandler();

    /// <summary>
    /// Both scroll positions are by reference floats, so a handler may rewrite them.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_ScrollEventHandler(ref float ScaleLeft, ref float ScaleTop);

    /// <summary>
    /// The two corners of the selection arrive as four by-reference floats in the order X1, Y1, X2,
    /// Y2.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_SelectEventHandler(ref float X1, ref float Y1, ref float X2, ref float Y2);

    /// <summary>
    /// Percentage is a by-reference float; the signature does not bound its range.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DImvbEvents_StatusEventHandler(ref float Percentage);

    /// <summary>
    /// This is the outgoing interface: the COM object is the caller and managed sinks implement it.
    /// Being IDispatch-only, the object raises an event by calling Invoke with the DispId, so the
    /// ids here must stay as they are. Ids 1 to 9 are the control's own, while -602, -603, -604 and
    /// -609 are the standard OLE ids for KeyDown, KeyPress, KeyUp and ReadyStateChange.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.TypeLibType(((short)(4096)))]
    [System.Runtime.InteropServices.InterfaceType(((short)(2)))]
    [System.Runtime.InteropServices.Guid("B05F3D13-B5FD-11D2-B2D6-0000F87AE18C")]
    public interface _DImvbEvents
    {
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Click();

        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DblClick();

        /// <summary>
        /// MouseDown, MouseMove and MouseUp share one signature, matching the three mouse
        /// delegates.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseDown(ref short Button, ref short Shift, ref float X, ref float Y);

        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseMove(ref short Button, ref short Shift, ref float X, ref float Y);

        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void MouseUp(ref short Button, ref short Shift, ref float X, ref float Y);

        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Paint();

        /// <summary>
        /// Scroll hands both positions by reference, as its delegate does.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Scroll(ref float ScaleLeft, ref float ScaleTop);

        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Select(ref float X1, ref float Y1, ref float X2, ref float Y2);

        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Status(ref float Percentage);

        [System.Runtime.InteropServices.DispIdAttribute(-602)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyDown(ref short KeyCode, short Shift);

        /// <summary>
        /// KeyPress takes only the key value, by reference.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-603)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyPress(ref short KeyAscii);

        [System.Runtime.InteropServices.DispIdAttribute(-604)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void KeyUp(ref short KeyCode, short Shift);

        /// <summary>
        /// Standard ready-state notification, carrying no arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-609)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReadyStateChange();
    }

    public enum enumAutoScale : int
    {
        
        /// <summary>
        /// Three exclusive scaling modes numbered 0 to 2.
        /// </summary>
        NoScale = 0,
        
        MaintainAspect = 1,
        
        Stretch = 2,
    }

    public enum enumChannels : int
    {
        
        /// <summary>
        /// Values are single bits, Red 4, Green 2 and Blue 1, and All is their union 7, so channels
        /// combine with |: Red | Blue gives 5. The enum lacks [Flags], so ToString on 5 prints the
        /// number, while Red | Green | Blue prints All.
        /// </summary>
        Red = 4,
        
        Green = 2,
        
        Blue = 1,
        
        All = 7,
    }
    
    public enum enumCompression : int
    {
        
        /// <summary>
        /// Compression modes run 0 through 5 with no gaps, None being 0.
        /// </summary>
        None = 0,
        
        LZW = 1,
        
        Huffman = 2,
        
        Packbits = 3,
        
        Group3 = 4,
        
        Group4 = 5,
    }
    
    public enum enumDitherMethod : int
    {
        
        /// <summary>
        /// Dither methods run 0 through 3, NoDither being 0.
        /// </summary>
        NoDither = 0,
        
        Bayer = 1,
        
        Burkes = 2,
        
        Floyd = 3,
    }
    
    public enum enumFilter : int
    {
        
        /// <summary>
        /// Filter values run 0 through 6 and then jump to 8 for LaPlaceSharpen; no member has 7.
        /// </summary>
        Sharpen = 0,
        
        Blur = 1,
        
        Emboss = 2,
        
        EdgeDetect1 = 3,
        
        EdgeDetect2 = 4,
        
        VerticalEdge = 5,
        
        HorizontalEdge = 6,
        
        LaPlaceSharpen = 8,
    }
    
    public enum enumOverwrite : int
    {
        
        /// <summary>
        /// Three exclusive overwrite choices, 0 to 2.
        /// </summary>
        No = 0,
        
        Yes = 1,
        
        Prompt = 2,
    }
    
    public enum enumScaleMethod : int
    {
        
        /// <summary>
        /// Scale methods run 0 through 3, with AntiAlias last at 3.
        /// </summary>
        DeleteBits = 0,
        
        AndBits = 1,
        
        OrBits = 2,
        
        AntiAlias = 3,
    }
}
#pragma warning restore 1591
