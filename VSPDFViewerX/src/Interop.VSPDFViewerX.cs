/*
 * These are COM interop declarations that let .NET code drive a native PDF viewer and printer
 * component. Methods are declared extern with InternalCall, so the runtime forwards each call to
 * the COM object and managed code supplies no bodies. Strings cross the boundary as BSTRs, enum
 * arguments travel as their integer values, and ref parameters carry values written by the other
 * side back to the caller. The events interface lists the callbacks the component raises, and each
 * event method has a delegate below with the same parameters, giving managed handlers a matching
 * signature.
 */
namespace VSPDFViewerX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Because of ComImport, creating this class with new asks COM for the object registered under
    /// this Guid, and FCanCreate marks it as creatable. ClassInterfaceType.None stops the runtime
    /// from generating a class interface, so the members reach the object only through the
    /// interfaces it implements. Each method is virtual extern, so the runtime supplies the call
    /// and there is no managed body to edit.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("D7293A4A-97A9-49F4-AEA1-A2FF11E69B9D")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class VSPDFPrinterClass : IVSPDFPrinter, VSPDFPrinter
    {
        
        /// <summary>
        /// The DispId is the number the component uses to find this member, and it must match the
        /// component's own numbering. Numbers are scoped per interface, so the 207 here is not the
        /// setActivationCode 207 on IVSPDFViewer.
        /// </summary>
        [DispId(207)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool print();
        
        /// <summary>
        /// The integer is passed by value with no range check on the managed side, so any meaning
        /// of the paper size code lies with the component.
        /// </summary>
        [DispId(208)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool setPaperSize([In()]int paperSize);
        
        [DispId(209)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool printWithDialog();
    }
    
    /// <summary>
    /// The interface is flagged dual and dispatchable, and ComImport without an InterfaceType
    /// attribute binds it as dual. Calls made through the vtable take their slot from declaration
    /// order, not from the DispId numbers, which run 215, 217, 219, 203 and so on out of sequence.
    /// Reordering, inserting or removing members here would shift the slots and call the wrong
    /// native method.
    /// </summary>
    [Guid("4C42DA1D-BA10-4A67-8716-B15EDFC7FEAE")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IVSPDFViewer
    {
        #region IVSPDFViewer Methods
        
        /// <summary>
        /// The int result is returned as the component produced it, and no code here checks it.
        /// Both strings marshal as BSTRs, so a null password reaches the component as a null BSTR.
        /// </summary>
        [DispId(215)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int Load([In()] [MarshalAs(UnmanagedType.BStr)] string name, [In()] [MarshalAs(UnmanagedType.BStr)] string Password);
        
        [DispId(217)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void NavigateVisitedBack();
        
        [DispId(219)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// The outline argument goes in, and the result comes back, as COM interface pointers, with
        /// no managed wrapper between them.
        /// </summary>
        [DispId(203)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VSPDFViewerOutline nextOutline([In()] [MarshalAs(UnmanagedType.Interface)] VSPDFViewerOutline Outline);
        
        [DispId(202)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void navigateOutline([In()] [MarshalAs(UnmanagedType.Interface)] VSPDFViewerOutline Outline);
        
        /// <summary>
        /// print, print2 and print3 are separate members with their own DispIds of 204, 239 and
        /// 241. Each takes the arguments of the one before and adds a parameter: print2 adds
        /// orientationLandscape and print3 adds paperSize. Callers choose an overload by the
        /// arguments they need.
        /// </summary>
        [DispId(204)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool print([In()] [MarshalAs(UnmanagedType.BStr)] string printerName, [In()] [MarshalAs(UnmanagedType.BStr)] string pageRange, [In()] bool fitPrinterMargins);
        
        [DispId(205)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool IsPasswordOK([In()] [MarshalAs(UnmanagedType.BStr)] string Filename, [In()] [MarshalAs(UnmanagedType.BStr)] string Password);
        
        [DispId(206)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool savePageAsBitmap([In()] [MarshalAs(UnmanagedType.BStr)] string bitmapFileName);
        
        [DispId(207)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool setActivationCode([In()] [MarshalAs(UnmanagedType.BStr)] string Serial, [In()] [MarshalAs(UnmanagedType.BStr)] string RegistrationEmail);
        
        [DispId(209)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool findTextFirst([In()] [MarshalAs(UnmanagedType.BStr)] string searchString, [In()] bool matchCase);
        
        [DispId(210)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool findTextNext();
        
        [DispId(212)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void navigate([In()] TxVSPDFPageNavigation Navigation);
        
        [DispId(223)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CopySelectionToClipboard();
        
        [DispId(218)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        double pageWidth();
        
        [DispId(225)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        double pageHeight();
        
        /// <summary>
        /// The stream is handed over as a raw IUnknown pointer. A managed object passed here
        /// reaches the component through a COM wrapper, and the component queries that pointer for
        /// whatever interface it reads from.
        /// </summary>
        [DispId(226)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int LoadStream([In()] [MarshalAs(UnmanagedType.IUnknown)] object Stream, [In()] [MarshalAs(UnmanagedType.BStr)] string Password);
        
        [DispId(227)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void zoomTo([In()] double x, [In()] double y, [In()] double Width, [In()] double Height);
        
        [DispId(228)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void scrollTo([In()] double x, [In()] double y);
        
        [DispId(229)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void scroll([In()] double dx, [In()] double dy);
        
        /// <summary>
        /// The document content travels as a single BSTR. It uses the same int result and password
        /// argument as Load and LoadStream.
        /// </summary>
        [DispId(230)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        int loadString([In()] [MarshalAs(UnmanagedType.BStr)] string Data, [In()] [MarshalAs(UnmanagedType.BStr)] string Password);
        
        [DispId(236)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void beginUpdate();
        
        [DispId(237)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void endUpdate();
        
        [DispId(238)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void CopyPageToClipboard();
        
        [DispId(239)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool print2([In()] [MarshalAs(UnmanagedType.BStr)] string printerName, [In()] [MarshalAs(UnmanagedType.BStr)] string pageRange, [In()] bool fitPrinterMargins, [In()] bool orientationLandscape);
        
        [DispId(240)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool printWithDialog([In()] bool fitPrinterMargins);
        
        [DispId(241)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool print3([In()] [MarshalAs(UnmanagedType.BStr)] string printerName, [In()] [MarshalAs(UnmanagedType.BStr)] string pageRange, [In()] bool fitPrinterMargins, [In()] bool orientationLandscape, [In()] int paperSize);
        
        [DispId(242)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getPageText();
        
        [DispId(243)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getAuthor();
        
        [DispId(244)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getTitle();
        
        [DispId(245)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getKeywords();
        
        [DispId(246)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getSubject();
        
        [DispId(247)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getProducer();
        
        [DispId(248)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getCreator();
    #endregion
        
        [DispId(249)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool saveGraphicToolSelectionToBitmap([In()] [MarshalAs(UnmanagedType.BStr)] string Filename);
        
        [DispId(250)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool savePageAsBitmapDPI([In()] [MarshalAs(UnmanagedType.BStr)] string bitmapFileName, [In()] int DPI);
        
        /// <summary>
        /// The device context travels as a 32-bit int, and the six doubles after it are passed by
        /// value in the order declared.
        /// </summary>
        [DispId(254)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void paintToDC([In()] int DC, [In()] double em11, [In()] double em12, [In()] double em21, [In()] double em22, [In()] double dx, [In()] double dy);
        
        [DispId(255)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void rotatePage([In()] bool clockWise);
        
        /// <summary>
        /// rotateAngle is sent as the enum's integer value, so ANGLE180 crosses as 1.
        /// </summary>
        [DispId(260)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void rotatePageEx([In()] bool clockWise, [In()] TxVSPDFRotateAngle rotateAngle);
        
        [DispId(261)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool navigateNamedDest([In()] [MarshalAs(UnmanagedType.BStr)] string name);
        
        /// <summary>
        /// Both output coordinates are ref with In and Out, so C# requires the caller to assign rx
        /// and ry before the call. The component overwrites them and the new values are copied
        /// back. screenToPaper below does the reverse conversion with the types swapped: int
        /// coordinates in and double coordinates out.
        /// </summary>
        [DispId(263)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void paperToScreen([In()] double x, [In()] double y, [In()] [Out()] ref int rx, [In()] [Out()] ref int ry);
        
        [DispId(264)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void screenToPaper([In()] int x, [In()] int y, [In()] [Out()] ref double rx, [In()] [Out()] ref double ry);
    }
    
    /// <summary>
    /// The Guid gives each enum an identity in the type library. The member values are the integers
    /// the component receives, so renumbering any member changes what the component is told.
    /// </summary>
    [Guid("6480A9D1-A4BF-426F-9E99-22E0A7E90B1E")]
    public enum TxVSPDFSelection
    {
        
        TxVSPDFSelection_NONE = 0,
        
        TxVSPDFSelection_Text = 1,
        
        TxVSPDFSelection_Graphic = 2,
    }
    
    /// <summary>
    /// The values are positions, not degrees. VSPDFROTATE_ANGLE90 is 0 and ANGLE270 is 2, so
    /// casting the number 90 to this enum gives a value with no named member.
    /// </summary>
    [Guid("FC089E06-3F5C-4A80-8185-FFB3789147C7")]
    public enum TxVSPDFRotateAngle
    {
        
        VSPDFROTATE_ANGLE90 = 0,
        
        VSPDFROTATE_ANGLE180 = 1,
        
        VSPDFROTATE_ANGLE270 = 2,
    }
    
    /// <summary>
    /// navigate receives these values. For example, VSVIEWERNAVIGATE_prior crosses as 3.
    /// </summary>
    [Guid("17988876-4DC6-4E05-9D98-EFD30D1EF593")]
    public enum TxVSPDFPageNavigation
    {
        
        VSVIEWERNAVIGATE_top = 0,
        
        VSVIEWERNAVIGATE_last = 1,
        
        VSVIEWERNAVIGATE_next = 2,
        
        VSVIEWERNAVIGATE_prior = 3,
    }
    
    [Guid("359B9A39-1BF0-4673-AD24-599E46A12D19")]
    public enum TxVSViewMode
    {
        
        VSVIEWMODE_singlepage = 0,
        
        VSVIEWMODE_continuespage = 1,
    }
    
    /// <summary>
    /// The values are neither contiguous nor in declaration order, since TextSelect is 12 and Zoom
    /// is 11. Code must not use arithmetic or ordering on tool values and should compare them only
    /// against named members.
    /// </summary>
    [Guid("62088442-39F5-4214-9227-1C9303DE5FA7")]
    public enum TxVSViewerTool
    {
        
        VSVIEWERTOOL_None = 1,
        
        VSVIEWERTOOL_TextSelect = 12,
        
        VSVIEWERTOOL_Zoom = 11,
        
        VSVIEWERTOOL_GraphicSelect = 257,
    }
    
    [Guid("209D294F-0596-4ED1-A695-1F08C875EB89")]
    public enum TxVSZoomMode
    {
        
        zmNone = 0,
        
        zmFitWidth = 1,
        
        zmFitPage = 2,
        
        zmActualSize = 3,
    }
    
    [Guid("745D21D0-A5E9-4C3E-B49E-E5131AD556B3")]
    public enum TxMouseButton
    {
        
        mbLeft = 0,
        
        mbRight = 1,
        
        mbMiddle = 2,
    }
    
    /// <summary>
    /// FitPrinterMargins is 1 and NONE is 0, which lines up with a true or false choice.
    /// </summary>
    [Guid("E25A39B9-8E8E-49E8-96F7-B3F52EA2B749")]
    public enum TxVSPDFPrintScaling
    {
        
        TxVSPDFPrintScaling_NONE = 0,
        
        TxVSPDFPrintScaling_FitPrinterMargins = 1,
    }
    
    [Guid("5C66BE0A-793F-492C-BA8C-A526A2BB2D37")]
    public enum TxVSPDFPrintWhat
    {
        
        VSPDFPRINT_DOCUMENT = 0,
        
        VSPDFPRINT_DOCUMENT_AND_MARKUP = 1,
        
        VSPDFPRINT_DOCUMENT_AND_STAMPS = 2,
        
        VSPDFPRINT_FORM_FIELDS_ONLY = 3,
    }
    
    /// <summary>
    /// PagesRange is 2, the only member that names an explicit range as opposed to a fixed set of
    /// pages.
    /// </summary>
    [Guid("45FD2BB9-E5C2-402C-8ED1-7BD91345B60D")]
    public enum TxVSPDFPrintRange
    {
        
        TxVSPDFPrintRange_AllPages = 0,
        
        TxVSPDFPrintRange_CurrentPage = 1,
        
        TxVSPDFPrintRange_PagesRange = 2,
    }
    
    [Guid("F302932D-3454-475D-BDB0-6C1E4391CDEF")]
    public enum TxVSPDFPrintOrientation
    {
        
        TxVSPDFPrintOrientation_Portrait = 0,
        
        TxVSPDFPrintOrientation_Landscape = 1,
    }
    
    /// <summary>
    /// InterfaceIsIDispatch means the component reaches a sink for these callbacks through
    /// IDispatch::Invoke by DispId, not through a vtable. A handler binds by its DispId, and
    /// declaration order here does not affect dispatch.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("9C6D3503-8017-4069-8B9C-99CE18EEC25A")]
    [ComImport()]
    public interface IVSPDFViewerEvents
    {
        
        /// <summary>
        /// PreserveSig keeps the declared signature as it is, with no HRESULT rewriting. The first
        /// five events carry it and the rest do not.
        /// </summary>
        [DispId(202)]
        [PreserveSig()]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnZoomChanged();
        
        [DispId(203)]
        [PreserveSig()]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnClick();
        
        [DispId(204)]
        [PreserveSig()]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnDblClick();
        
        /// <summary>
        /// Key is in and out, so a handler can overwrite the character code and the new value is
        /// marshaled back to the component.
        /// </summary>
        [DispId(205)]
        [PreserveSig()]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnKeyPress([In()] [Out()] ref short Key);
        
        [DispId(201)]
        [PreserveSig()]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnPageChange();
        
        /// <summary>
        /// Password and Cancel are both ref, so the handler writes its answer into them and the
        /// component reads them after the call returns.
        /// </summary>
        [DispId(206)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOpenPassword([In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string Password, [In()] [Out()] ref bool Cancel);
        
        /// <summary>
        /// Both counts are passed by value and are only inputs to the handler.
        /// </summary>
        [DispId(207)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnPrintProgress([In()] int pageNumber, [In()] int totalPages);
        
        /// <summary>
        /// Cancel is in and out, which lets the handler report a decision on the link back to the
        /// component.
        /// </summary>
        [DispId(208)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnHyperlink([In()] [MarshalAs(UnmanagedType.BStr)] string linkData, [In()] [Out()] ref bool Cancel);
        
        /// <summary>
        /// Handled is in and out, so the handler writes back whether it dealt with the popup at the
        /// given x and y.
        /// </summary>
        [DispId(209)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnContextPopup([In()] int x, [In()] int y, [In()] [Out()] ref bool Handled);
        
        [DispId(210)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCustomPaint([In()] int paintDC);
        
        /// <summary>
        /// Only pdfFileName is input-only. Handled, resultFileName and resultStream are written by
        /// the handler and marshaled back, with the stream as a raw IUnknown pointer.
        /// </summary>
        [DispId(211)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnLinkLoadFile([In()] [Out()] ref bool Handled, [In()] [MarshalAs(UnmanagedType.BStr)] string pdfFileName, [In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string resultFileName, [In()] [Out()] [MarshalAs(UnmanagedType.IUnknown)] ref object resultStream);
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegates out of what COM sees. They exist only as managed
    /// handler types, and each mirrors its event method's parameters and marshaling attributes so
    /// arguments can pass between them unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnZoomChangedEventHandler();
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnClickEventHandler();
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnDblClickEventHandler();
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnKeyPressEventHandler([In()] [Out()] ref short Key);
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnPageChangeEventHandler();
    
    /// <summary>
    /// The ref modifiers must stay, or a handler's changes to Password and Cancel would not flow
    /// back through this signature.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnOpenPasswordEventHandler([In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string Password, [In()] [Out()] ref bool Cancel);
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnPrintProgressEventHandler([In()] int pageNumber, [In()] int totalPages);
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnHyperlinkEventHandler([In()] [MarshalAs(UnmanagedType.BStr)] string linkData, [In()] [Out()] ref bool Cancel);
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnContextPopupEventHandler([In()] int x, [In()] int y, [In()] [Out()] ref bool Handled);
    
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnCustomPaintEventHandler([In()] int paintDC);
    
    /// <summary>
    /// The delegate keeps the same four parameters in the same order as the event method, with BSTR
    /// and IUnknown marshaling on the strings and the stream.
    /// </summary>
    [ComVisible(false)]
    public delegate void IVSPDFViewerEvents_OnLinkLoadFileEventHandler([In()] [Out()] ref bool Handled, [In()] [MarshalAs(UnmanagedType.BStr)] string pdfFileName, [In()] [Out()] [MarshalAs(UnmanagedType.BStr)] ref string resultFileName, [In()] [Out()] [MarshalAs(UnmanagedType.IUnknown)] ref object resultStream);
}
