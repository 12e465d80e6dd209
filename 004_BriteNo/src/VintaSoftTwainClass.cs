#pragma warning disable 1591

namespace BriteNo
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;


    /// <summary>
    /// ComImport means no managed body exists: the runtime activates the component by this GUID,
    /// and FCanCreate marks it creatable. ComSourceInterfaces names the outgoing event interface as
    /// a string of type names that ends in two null characters. ClassInterfaceType.None exposes no
    /// generated class interface, so calls reach the object through the interfaces listed after the
    /// colon.
    /// </summary>
    [ComImport()]
    [Guid("1169E0CD-9E76-11D7-B1D8-FB63945DE96D")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComSourceInterfaces("BriteNo._IVintaSoftTwainEvents\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class VintaSoftTwainClass : IVintaSoftTwain, VintaSoftTwain, _IVintaSoftTwainEvents_Event
    {
        
        /// <summary>
        /// Each member below pairs extern with MethodImplOptions.InternalCall, which the runtime
        /// implements by forwarding the call to the COM object. DispId gives the member's dispatch
        /// id. Gaps such as 10 followed by 20 stay as declared, because changing a number would
        /// point the call at a different member of the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern int StartDevice();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void StopDevice();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern int SelectSource();
        
        /// <summary>
        /// The result comes back as a BSTR, which the marshaler copies into a managed string and
        /// then frees.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSourceProductName([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern int Acquire();
        
        /// <summary>
        /// ComAliasName only records the type-library name stdole.IPictureDisp; the marshaling
        /// itself comes from MarshalAs Interface, so the caller receives a COM picture interface
        /// rather than a System.Drawing image.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        public virtual extern IPictureDisp GetImage([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        public virtual extern IPictureDisp GetCurrentImage();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern int GetImageAsHBitmap([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern int GetCurrentImageAsHBitmap();
        
        /// <summary>
        /// All three strings go in as BSTRs, and In marks them as one-way, so nothing is copied
        /// back into the managed strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern int Register([In()] [MarshalAs(UnmanagedType.BStr)] string user, [In()] [MarshalAs(UnmanagedType.BStr)] string email, [In()] [MarshalAs(UnmanagedType.BStr)] string regCode);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern int SaveImage([In()] int index, [In()] [MarshalAs(UnmanagedType.BStr)] string path);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern int OpenDataSource();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern int CloseDataSource();
        
        /// <summary>
        /// All five server settings travel in one call, with port as a plain int and the four text
        /// values as BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        public virtual extern int SetFtpServerParams([In()] [MarshalAs(UnmanagedType.BStr)] string host, [In()] int port, [In()] [MarshalAs(UnmanagedType.BStr)] string user, [In()] [MarshalAs(UnmanagedType.BStr)] string password, [In()] [MarshalAs(UnmanagedType.BStr)] string account);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        public virtual extern void SetFtpServerAdvParams([In()] int passiveMode, [In()] int timeout);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        public virtual extern int SetFtpProxyServerParams([In()] int proxyType, [In()] [MarshalAs(UnmanagedType.BStr)] string host, [In()] int port, [In()] [MarshalAs(UnmanagedType.BStr)] string user, [In()] [MarshalAs(UnmanagedType.BStr)] string password);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        public virtual extern int SaveImageToFtp([In()] int index, [In()] [MarshalAs(UnmanagedType.BStr)] string serverPath);
        
        /// <summary>
        /// UnmanagedType.Struct on an object return means a VARIANT. The managed result is whatever
        /// that VARIANT held, so a caller tests its runtime type before casting.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(35)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetResolutions();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetUnitsOfMeasure();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetPixelTypes();
        
        /// <summary>
        /// The four edges are out parameters, so the component writes them and the caller reads
        /// them after the call returns. SetImageLayout takes the same four values in the same
        /// order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        public virtual extern int GetImageLayout(out float left, out float top, out float right, out float bottom);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        public virtual extern int SetImageLayout([In()] float left, [In()] float top, [In()] float right, [In()] float bottom);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetPageSizes();
        
        /// <summary>
        /// As with GetResolutions, the result is a VARIANT, so the image data reaches managed code
        /// typed only as object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(66)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetImageAsByteArray([In()] int index);
        
        /// <summary>
        /// IsCapSupported, GetCap and SetCap take no arguments at this layer, and each returns only
        /// an int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(69)]
        public virtual extern int IsCapSupported();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(79)]
        public virtual extern int GetCap();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(80)]
        public virtual extern int SetCap();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(81)]
        public virtual extern int IsBlankImage([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(82)]
        public virtual extern int GetImageWidth([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(83)]
        public virtual extern int GetImageHeight([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(84)]
        public virtual extern int GetImageBPP([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(85)]
        public virtual extern int GetImageXRes([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(86)]
        public virtual extern int GetImageYRes([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(87)]
        public virtual extern int SetHttpFormField([In()] [MarshalAs(UnmanagedType.BStr)] string fieldName, [In()] [MarshalAs(UnmanagedType.BStr)] string fieldValue);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(88)]
        public virtual extern int SetHttpServerParams([In()] [MarshalAs(UnmanagedType.BStr)] string url, [In()] [MarshalAs(UnmanagedType.BStr)] string referer, [In()] int timeout);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(89)]
        public virtual extern int SetHttpProxyServerParams([In()] [MarshalAs(UnmanagedType.BStr)] string server, [In()] int port);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(90)]
        public virtual extern int SaveImageToHttp([In()] int index, [In()] [MarshalAs(UnmanagedType.BStr)] string fieldName, [In()] [MarshalAs(UnmanagedType.BStr)] string fileName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(101)]
        public virtual extern int SetHttpFileFromDisk([In()] [MarshalAs(UnmanagedType.BStr)] string filePath);
        
        /// <summary>
        /// The DIB comes back inside a VARIANT as object, unlike GetImageAsHDIB below, which
        /// returns a plain int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(102)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetImageAsDIB([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(104)]
        public virtual extern int AcquireModal();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(107)]
        public virtual extern int DeleteImage([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(108)]
        public virtual extern int GetImageAsHDIB([In()] int index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(109)]
        public virtual extern int DespeckleImage([In()] int index, [In()] int level1, [In()] int level2, [In()] int radius, [In()] int level3);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(110)]
        public virtual extern int DetectImageBorder([In()] int index, [In()] int borderSize);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(111)]
        public virtual extern int RotateImage([In()] int index, [In()] int rotationAngle);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(112)]
        public virtual extern int SetupSource();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(115)]
        public virtual extern int SetHttpCookie([In()] [MarshalAs(UnmanagedType.BStr)] string cookieValue);

        /// <summary>
        /// The event is extern as well. Adding or removing a handler goes through the runtime,
        /// which uses the event interface to attach the delegate to the component's PostScan calls.
        /// </summary>
        public virtual extern event _IVintaSoftTwainEvents_PostScanEventHandler PostScan;
    }

    /// <summary>
    /// The coclass interface: a caller creates the component through it, and reaches both its
    /// calls and its PostScan event.
    /// </summary>
    [ComImport()]
    [Guid("1169E0CC-9E76-11D7-B1D8-FB63945DE96D")]
    [CoClass(typeof(VintaSoftTwainClass))]
    public interface VintaSoftTwain : IVintaSoftTwain, _IVintaSoftTwainEvents_Event
    {
    }

    /// <summary>
    /// InterfaceIsIDispatch means the component raises events through IDispatch::Invoke, and the
    /// runtime uses DispId 1 to map that invocation to PostScan.
    /// </summary>
    [ComImport()]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("1169E0CE-9E76-11D7-B1D8-FB63945DE96D")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IVintaSoftTwainEvents
    {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void PostScan([In()] int flag);
    }

    /// <summary>
    /// A handler receives the same int flag the component passed to PostScan. ComVisible false
    /// keeps the delegate from being exposed to COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IVintaSoftTwainEvents_PostScanEventHandler([In()] int flag);

    /// <summary>
    /// Managed face of _IVintaSoftTwainEvents; _IVintaSoftTwainEvents_EventProvider serves it.
    /// </summary>
    [ComEventInterface(typeof(_IVintaSoftTwainEvents), typeof(_IVintaSoftTwainEvents_EventProvider))]
    [ComVisible(false)]
    public interface _IVintaSoftTwainEvents_Event
    {
        /// <summary>
        /// Adding a handler here makes the provider named in the ComEventInterface attribute
        /// connect to the component's event source.
        /// </summary>
        event _IVintaSoftTwainEvents_PostScanEventHandler PostScan;
    }

    /// <summary>
    /// Values are explicit, so reordering the members does not change the integers they stand for.
    /// </summary>
    public enum enumTransferMode
    {
        
        Native = 0,
        
        Memory = 1,
        
        File = 2,
    }

    /// <summary>
    /// Numbering starts at 1, so default(enumCapType), which is 0, matches no named member.
    /// </summary>
    public enum enumCapType
    {
        
        OneValue = 1,
        
        Array = 2,
        
        Range = 3,
        
        Enum = 4,
    }

    /// <summary>
    /// Values run from 0 to 7 without gaps. Casting an int outside that range gives an unnamed
    /// value, not an exception.
    /// </summary>
    public enum enumPixelType
    {
        
        BW = 0,
        
        Gray = 1,
        
        RGB = 2,
        
        Palette = 3,
        
        CMY = 4,
        
        CMYK = 5,
        
        YUV = 6,
        
        YUVK = 7,
    }

    /// <summary>
    /// None is 0 and is therefore the default. Auto, at 6, comes after the named compression
    /// schemes.
    /// </summary>
    public enum enumTiffCompression
    {
        
        None = 0,
        
        Packbits = 1,
        
        CCITT_Rle = 2,
        
        CCITT_Group3Fax = 3,
        
        CCITT_Group4Fax = 4,
        
        LZW = 5,
        
        Auto = 6,
    }

    /// <summary>
    /// Tiff is 0, so an unset enumFileFormat field reads as Tiff. TiffMulti is a separate value, 6.
    /// </summary>
    public enum enumFileFormat
    {
        
        Tiff = 0,
        
        Pict = 1,
        
        Bmp = 2,
        
        XBM = 3,
        
        Jpeg = 4,
        
        FlashPix = 5,
        
        TiffMulti = 6,
        
        Png = 7,
        
        SPIFF = 8,
        
        EXIF = 9,
    }

    /// <summary>
    /// Inches is 0 and is therefore the default. Pixels, at 5, is the only member that is not a
    /// physical length.
    /// </summary>
    public enum enumUnitOfMeasure
    {
        
        Inches = 0,
        
        Centimeters = 1,
        
        Picas = 2,
        
        Points = 3,
        
        Twips = 4,
        
        Pixels = 5,
    }
}
