/*
 * Declares the COM interop surface for an image-acquisition component. A sink class is called
 * through the _IVintaSoftTwainEvents interface and forwards its PostScan event to whatever
 * delegate is stored in its field. An imported interface lets managed code call the native
 * object's methods by dispatch ID. Calls on IVintaSoftTwain go through the runtime to the COM
 * object, so their behaviour and their int results come from native code, not from anything here.
 * Many of the methods take an int index that picks one acquired image.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BriteNo {
    /// <summary>
    /// FHidden hides the type from type-library browsers, and ClassInterfaceType.None stops a class
    /// interface from being generated, so COM sees only the event interface this class implements.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IVintaSoftTwainEvents_SinkHelper : _IVintaSoftTwainEvents {
        /// <summary>
        /// Connection cookie field; the constructor sets it to zero, and nothing in this class
        /// reads or changes it afterward.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Handler that receives PostScan; while it is null, incoming events are accepted and
        /// dropped.
        /// </summary>
        public _IVintaSoftTwainEvents_PostScanEventHandler m_PostScanDelegate;

        /// <summary>
        /// Passes a to the stored delegate unchanged; the null check lets a sink without a handler
        /// ignore the event instead of throwing NullReferenceException.
        /// </summary>
        public void PostScan(int a) {
            if (m_PostScanDelegate != null) {
                m_PostScanDelegate.Invoke(a);
            }
        }

        /// <summary>
        /// Internal, so only this assembly can create a sink; it starts with no cookie and no
        /// handler, so PostScan does nothing until m_PostScanDelegate is assigned.
        /// </summary>
        internal _IVintaSoftTwainEvents_SinkHelper() {
            m_dwCookie = 0;
            m_PostScanDelegate = null;
        }
    }

    /// <summary>
    /// ComImport with this Guid binds the interface to the native interface of that IID; methods
    /// are matched by DispId and declaration order, so changing either can route a call to a
    /// different native method.
    /// </summary>
    [Guid("1169E0CC-9E76-11D7-B1D8-FB63945DE96D")]
    [TypeLibType(4160)]
    [ComImport]
    public interface IVintaSoftTwain {
        /// <summary>
        /// InternalCall leaves the body to the runtime's COM call path; the returned int is passed
        /// back as-is with no checking on the managed side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        int StartDevice();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void StopDevice();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        int SelectSource();

        /// <summary>
        /// The BStr return is marshalled into a managed string, and the native BSTR is released by
        /// the marshaller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSourceProductName([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        int Acquire();

        /// <summary>
        /// Returns an OLE picture interface; ComAliasName records the stdole type name so tools can
        /// show it under that name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        stdole.IPictureDisp GetImage([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        stdole.IPictureDisp GetCurrentImage();

        /// <summary>
        /// The bitmap handle comes back carried in an int rather than an IntPtr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        int GetImageAsHBitmap([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        int GetCurrentImageAsHBitmap();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        int Register([In][MarshalAs(UnmanagedType.BStr)] string user, [In][MarshalAs(UnmanagedType.BStr)] string email, [In][MarshalAs(UnmanagedType.BStr)] string regCode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        int SaveImage([In] int index, [In][MarshalAs(UnmanagedType.BStr)] string path);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        int OpenDataSource();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        int CloseDataSource();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        int SetFtpServerParams([In][MarshalAs(UnmanagedType.BStr)] string host, [In]int port, [In][MarshalAs(UnmanagedType.BStr)] string user, [In][MarshalAs(UnmanagedType.BStr)] string password, [In][MarshalAs(UnmanagedType.BStr)] string account);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(31)]
        void SetFtpServerAdvParams([In] int passiveMode, [In] int timeout);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(32)]
        int SetFtpProxyServerParams([In]int proxyType, [In][MarshalAs(UnmanagedType.BStr)] string host, [In] int port, [In][MarshalAs(UnmanagedType.BStr)] string user, [In][MarshalAs(UnmanagedType.BStr)] string password);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(33)]
        int SaveImageToFtp([In] int index, [In][MarshalAs(UnmanagedType.BStr)] string serverPath);

        /// <summary>
        /// Struct marshalling on an object return converts a VARIANT, so the caller gets whatever
        /// boxed value or array the native side puts in it and must cast it accordingly.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(35)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetResolutions();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(37)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetUnitsOfMeasure();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(39)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetPixelTypes();

        /// <summary>
        /// The four out floats are filled by the native call in left, top, right, bottom order, the
        /// same order SetImageLayout takes them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        int GetImageLayout(out float left, out float top, out float right, out float bottom);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        int SetImageLayout([In] float left, [In] float top, [In] float right, [In] float bottom);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetPageSizes();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(66)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetImageAsByteArray([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(69)]
        int IsCapSupported();

        /// <summary>
        /// GetCap and SetCap take no parameters, so nothing about which capability they act on
        /// passes through this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(79)]
        int GetCap();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(80)]
        int SetCap();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(81)]
        int IsBlankImage([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(82)]
        int GetImageWidth([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(83)]
        int GetImageHeight([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(84)]
        int GetImageBPP([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(85)]
        int GetImageXRes([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(86)]
        int GetImageYRes([In] int index);

        /// <summary>
        /// Each string argument is marshalled as a BSTR, and a null managed string arrives as a
        /// null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(87)]
        int SetHttpFormField([In][MarshalAs(UnmanagedType.BStr)] string fieldName, [In][MarshalAs(UnmanagedType.BStr)] string fieldValue);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(88)]
        int SetHttpServerParams([In][MarshalAs(UnmanagedType.BStr)] string url, [In][MarshalAs(UnmanagedType.BStr)] string referer, [In] int timeout);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(89)]
        int SetHttpProxyServerParams([In][MarshalAs(UnmanagedType.BStr)] string server, [In] int port);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(90)]
        int SaveImageToHttp([In] int index, [In][MarshalAs(UnmanagedType.BStr)] string fieldName, [In][MarshalAs(UnmanagedType.BStr)] string fileName);
        /// <summary>
        /// Takes a file path on disk, unlike SaveImageToHttp, which takes an image index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(101)]
        int SetHttpFileFromDisk([In][MarshalAs(UnmanagedType.BStr)] string filePath);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(102)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetImageAsDIB([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(104)]
        int AcquireModal();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(107)]
        int DeleteImage([In] int index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(108)]
        int GetImageAsHDIB([In] int index);

        /// <summary>
        /// All five integers reach the native method unchanged; any range checks happen only on the
        /// native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(109)]
        int DespeckleImage([In] int index, [In] int level1, [In] int level2, [In] int radius, [In] int level3);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(110)]
        int DetectImageBorder([In] int index, [In] int borderSize);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(111)]
        int RotateImage([In] int index, [In] int rotationAngle);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(112)]
        int SetupSource();

        /// <summary>
        /// The cookie text is passed as a single BSTR, so any formatting of its value is up to the
        /// caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(115)]
        int SetHttpCookie([In][MarshalAs(UnmanagedType.BStr)] string cookieValue);
    }
}
