/*
 * Bridges COM events from a viewer object to managed delegates and declares a COM printing
 * interface. IVSPDFViewerEvents_SinkHelper implements the event interface, and each incoming call
 * goes to the matching public delegate field. If that field is null, the call is silently ignored.
 * Parameters passed by ref travel through the delegate and back, so a handler can change values
 * such as NoErr, Show, Password or KeyAscii for the caller to read. IVSPDFPrinter is an imported
 * dual interface whose members are identified by DispId numbers.
 */
namespace VSPDFViewerX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None means COM clients reach this class only through the interfaces it
    /// implements, not through a generated class interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IVSPDFViewerEvents_SinkHelper : IVSPDFViewerEvents
    {
        
        /// <summary>
        /// Each delegate field is public and starts null; assigning one routes the matching event
        /// to it, and a multicast delegate here can hold several handlers.
        /// </summary>
        public IVSPDFViewerEvents_OnLinkLoadFileEventHandler m_OnLinkLoadFileDelegate;
        
        public IVSPDFViewerEvents_OnCustomPaintEventHandler m_OnCustomPaintDelegate;
        
        public IVSPDFViewerEvents_OnContextPopupEventHandler m_OnContextPopupDelegate;
        
        public IVSPDFViewerEvents_OnHyperlinkEventHandler m_OnHyperlinkDelegate;
        
        public IVSPDFViewerEvents_OnPrintProgressEventHandler m_OnPrintProgressDelegate;
        
        public IVSPDFViewerEvents_OnOpenPasswordEventHandler m_OnOpenPasswordDelegate;
        
        public IVSPDFViewerEvents_OnPageChangeEventHandler m_OnPageChangeDelegate;
        
        public IVSPDFViewerEvents_OnKeyPressEventHandler m_OnKeyPressDelegate;
        
        public IVSPDFViewerEvents_OnDblClickEventHandler m_OnDblClickDelegate;
        
        public IVSPDFViewerEvents_OnClickEventHandler m_OnClickDelegate;
        
        public IVSPDFViewerEvents_OnZoomChangedEventHandler m_OnZoomChangedDelegate;
        
        /// <summary>
        /// Starts at zero; nothing in this class reads or changes it afterwards.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// A handler may set NoErr and replace NewFileName and NewPassword; with no handler all
        /// three come back exactly as the caller passed them.
        /// </summary>
        public void OnLinkLoadFile(ref bool NoErr, string FileName, ref string NewFileName, ref object NewPassword)
        {
            if (m_OnLinkLoadFileDelegate != null)
            {
                m_OnLinkLoadFileDelegate(ref NoErr, FileName, ref NewFileName, ref NewPassword);
                return;
            }
        }
        
        public void OnCustomPaint(int DisplayDC)
        {
            if (m_OnCustomPaintDelegate != null)
            {
                m_OnCustomPaintDelegate(DisplayDC);
                return;
            }
        }
        
        /// <summary>
        /// Show is passed by ref so a handler can change it; without a handler it keeps the
        /// caller's value.
        /// </summary>
        public void OnContextPopup(int x, int y, ref bool Show)
        {
            if (m_OnContextPopupDelegate != null)
            {
                m_OnContextPopupDelegate(x, y, ref Show);
                return;
            }
        }
        
        public void OnHyperlink(string URL, ref bool NoErr)
        {
            if (m_OnHyperlinkDelegate != null)
            {
                m_OnHyperlinkDelegate(URL, ref NoErr);
                return;
            }
        }
        
        public void OnPrintProgress(int Page, int TotalPages)
        {
            if (m_OnPrintProgressDelegate != null)
            {
                m_OnPrintProgressDelegate(Page, TotalPages);
                return;
            }
        }
        
        /// <summary>
        /// With no handler assigned, Password and cancel are returned unchanged to the caller.
        /// </summary>
        public void OnOpenPassword(ref string Password, ref bool cancel)
        {
            if (m_OnOpenPasswordDelegate != null)
            {
                m_OnOpenPasswordDelegate(ref Password, ref cancel);
                return;
            }
        }
        
        public void OnPageChange()
        {
            if (m_OnPageChangeDelegate != null)
            {
                m_OnPageChangeDelegate();
                return;
            }
        }
        
        /// <summary>
        /// A handler can rewrite KeyAscii, and the new value flows back to the caller through the
        /// ref parameter.
        /// </summary>
        public void OnKeyPress(ref short KeyAscii)
        {
            if (m_OnKeyPressDelegate != null)
            {
                m_OnKeyPressDelegate(ref KeyAscii);
                return;
            }
        }
        
        public void OnDblClick()
        {
            if (m_OnDblClickDelegate != null)
            {
                m_OnDblClickDelegate();
                return;
            }
        }
        
        public void OnClick()
        {
            if (m_OnClickDelegate != null)
            {
                m_OnClickDelegate();
                return;
            }
        }
        
        public void OnZoomChanged()
        {
            if (m_OnZoomChangedDelegate != null)
            {
                m_OnZoomChangedDelegate();
                return;
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly can create a sink; every field is reset here to
        /// zero or null, so no event reaches managed code until a delegate is assigned.
        /// </summary>
        internal IVSPDFViewerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnLinkLoadFileDelegate = null;
            this.m_OnCustomPaintDelegate = null;
            this.m_OnContextPopupDelegate = null;
            this.m_OnHyperlinkDelegate = null;
            this.m_OnPrintProgressDelegate = null;
            this.m_OnOpenPasswordDelegate = null;
            this.m_OnPageChangeDelegate = null;
            this.m_OnKeyPressDelegate = null;
            this.m_OnDblClickDelegate = null;
            this.m_OnClickDelegate = null;
            this.m_OnZoomChangedDelegate = null;
        }
    }
    
    /// <summary>
    /// The Guid must match the interface identity the COM object exposes, or casting that object to
    /// this interface fails.
    /// </summary>
    [ComImport()]
    [Guid("9AB6FDC1-60AA-4439-BBD6-3D5BBD399566")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IVSPDFPrinter
    {
        /// <summary>
        /// With ComImport, the runtime sends these calls to the COM object rather than to a managed
        /// body; DispIds 207 to 209 identify the members when called through IDispatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(207)]
        bool print();
        
        /// <summary>
        /// paperSize is passed through unchanged; which values are accepted is decided by the COM
        /// object, and the bool carries its answer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(208)]
        bool setPaperSize([In()] int paperSize);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(209)]
        bool printWithDialog();
    }
}
