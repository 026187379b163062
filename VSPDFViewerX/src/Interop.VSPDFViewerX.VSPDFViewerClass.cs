/*
 * Declares a COM-imported class whose methods have no managed bodies: each call goes through the
 * runtime into the registered COM object with the given GUID, so `new VSPDFViewerClass()` creates
 * that object by its CLSID. The class exposes its interfaces and adds no class interface of its
 * own. The type library flags mark it as creatable, licensed and a control, so creation may need a
 * license the native side accepts. The double-null-terminated source string names the event
 * interface, and implementing IVSPDFViewerEvents_Event lets managed handlers attach to its
 * connection point. Being partial, other declarations may add to it.
 */
namespace VSPDFViewerX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("BDF3E9D2-5F7A-4F4A-A914-7498C862EA6A"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("VSPDFViewerX.IVSPDFViewerEvents\0\0")]
    public partial class VSPDFViewerClass : IVSPDFViewer, VSPDFViewer, IVSPDFViewerEvents_Event
    {
        /// <summary>
        /// InternalCall with the Runtime code type means the CLR supplies the body and forwards the
        /// call, and without PreserveSig a failing HRESULT is thrown as an exception. The COM
        /// return value arrives as the int result. Both strings are marshaled as BSTRs, so the
        /// managed values are copied into native strings for the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd7)]
        public virtual extern int Load([MarshalAs(UnmanagedType.BStr), In] string name, [MarshalAs(UnmanagedType.BStr), In] string Password);
        /// <summary>
        /// DispIds here skip values: 0xd7 is 215, this one is 0xd9 (217), then 0xdb (219). The
        /// dispatch identifiers must match the type library's entries, or late-bound callers reach
        /// a different member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd9)]
        public virtual extern void NavigateVisitedBack();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xdb)]
        public virtual extern void Clear();
        /// <summary>
        /// The return is marshaled as an interface pointer and wrapped in a runtime callable
        /// wrapper. A null native pointer comes back as null.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcb)]
        public virtual extern VSPDFViewerOutline nextOutline([MarshalAs(UnmanagedType.Interface), In] VSPDFViewerOutline Outline);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xca)]
        public virtual extern void navigateOutline([MarshalAs(UnmanagedType.Interface), In] VSPDFViewerOutline Outline);
        /// <summary>
        /// bool in COM interop defaults to VARIANT_BOOL, so these true/false values cross as 16-bit
        /// values rather than 32-bit BOOLs.
        /// </summary>
        [DispId(0xcc), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool print([MarshalAs(UnmanagedType.BStr), In] string printerName, [MarshalAs(UnmanagedType.BStr), In] string pageRange, [In] bool fitPrinterMargins);
        [DispId(0xcd), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool IsPasswordOK([MarshalAs(UnmanagedType.BStr), In] string Filename, [MarshalAs(UnmanagedType.BStr), In] string Password);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xce)]
        public virtual extern bool savePageAsBitmap([MarshalAs(UnmanagedType.BStr), In] string bitmapFileName);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xcf)]
        public virtual extern bool setActivationCode([MarshalAs(UnmanagedType.BStr), In] string Serial, [MarshalAs(UnmanagedType.BStr), In] string RegistrationEmail);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xd1)]
        public virtual extern bool findTextFirst([MarshalAs(UnmanagedType.BStr), In] string searchString, [In] bool matchCase);
        /// <summary>
        /// Decimal and hex DispIds are mixed in this class. 210 is 0xd2, which sits between 0xd1
        /// above and 0xd4 below.
        /// </summary>
        [DispId(210), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool findTextNext();
        /// <summary>
        /// The enum is passed by value as its underlying integer, so its members must keep the
        /// numbers the native side expects.
        /// </summary>
        [DispId(0xd4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void navigate([In] TxVSPDFPageNavigation Navigation);
        [DispId(0xdf), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CopySelectionToClipboard();
        [DispId(0xda), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern double pageWidth();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe1)]
        public virtual extern double pageHeight();
        /// <summary>
        /// The stream argument is marshaled as a bare IUnknown pointer. The caller must pass
        /// something the runtime can expose to COM, and the native side queries it for whatever
        /// interface it needs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe2)]
        public virtual extern int LoadStream([MarshalAs(UnmanagedType.IUnknown), In] object Stream, [MarshalAs(UnmanagedType.BStr), In] string Password);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe3)]
        public virtual extern void zoomTo([In] double x, [In] double y, [In] double Width, [In] double Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe4)]
        public virtual extern void scrollTo([In] double x, [In] double y);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xe5)]
        public virtual extern void scroll([In] double dx, [In] double dy);
        /// <summary>
        /// DispId 230 is 0xe6, following 0xe5 above. The next DispId jumps to 0xec, so 0xe7 through
        /// 0xeb are not used by this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(230)]
        public virtual extern int loadString([MarshalAs(UnmanagedType.BStr), In] string Data, [MarshalAs(UnmanagedType.BStr), In] string Password);
        [DispId(0xec), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void beginUpdate();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xed)]
        public virtual extern void endUpdate();
        [DispId(0xee), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CopyPageToClipboard();
        [DispId(0xef), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool print2([MarshalAs(UnmanagedType.BStr), In] string printerName, [MarshalAs(UnmanagedType.BStr), In] string pageRange, [In] bool fitPrinterMargins, [In] bool orientationLandscape);
        /// <summary>
        /// 240 is 0xf0, between 0xef above and 0xf1 below, so this group runs without gaps.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(240)]
        public virtual extern bool printWithDialog([In] bool fitPrinterMargins);
        [DispId(0xf1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool print3([MarshalAs(UnmanagedType.BStr), In] string printerName, [MarshalAs(UnmanagedType.BStr), In] string pageRange, [In] bool fitPrinterMargins, [In] bool orientationLandscape, [In] int paperSize);
        /// <summary>
        /// Strings returned as BSTR are copied into managed strings, and the runtime frees the
        /// native BSTR afterwards. Changing the MarshalAs type would break that ownership handoff.
        /// </summary>
        [DispId(0xf2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getPageText();
        [DispId(0xf3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getAuthor();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0xf4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string getTitle();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xf5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getKeywords();
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(0xf6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern string getSubject();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xf7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getProducer();
        [DispId(0xf8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getCreator();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xf9)]
        public virtual extern bool saveGraphicToolSelectionToBitmap([MarshalAs(UnmanagedType.BStr), In] string Filename);
        /// <summary>
        /// 250 is 0xfa. The next entry jumps to 0xfe, so 0xfb to 0xfd are not used by this class.
        /// </summary>
        [DispId(250), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool savePageAsBitmapDPI([MarshalAs(UnmanagedType.BStr), In] string bitmapFileName, [In] int DPI);
        /// <summary>
        /// The DC argument crosses as a 32-bit int. The six doubles are passed by value in the
        /// listed order, so reordering these parameters changes which value the native side
        /// receives.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0xfe)]
        public virtual extern void paintToDC([In] int DC, [In] double em11, [In] double em12, [In] double em21, [In] double em22, [In] double dx, [In] double dy);
        [DispId(0xff), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void rotatePage([In] bool clockWise);
        /// <summary>
        /// 260 is 0x104, right after 0xff in the sequence. The enum argument crosses as its integer
        /// value alongside the VARIANT_BOOL direction flag.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(260)]
        public virtual extern void rotatePageEx([In] bool clockWise, [In] TxVSPDFRotateAngle rotateAngle);
        [DispId(0x105), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool navigateNamedDest([MarshalAs(UnmanagedType.BStr), In] string name);
        /// <summary>
        /// Paper coordinates go in as doubles and the screen result comes back through the two
        /// ints. Because they are marked In and Out, the caller's starting values are sent first
        /// and then overwritten by whatever the native call writes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x107)]
        public virtual extern void paperToScreen([In] double x, [In] double y, [In, Out] ref int rx, [In, Out] ref int ry);
        /// <summary>
        /// This is the opposite pairing of the method above: int screen coordinates go in and
        /// doubles come back by reference. The caller must pass initialized variables, since ref
        /// arguments are marshaled both ways.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x108)]
        public virtual extern void screenToPaper([In] int x, [In] int y, [In, Out] ref double rx, [In, Out] ref double ry);
    }
}
