namespace VSPDFViewerX
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Coclass interface of the printer object: it adds no members of its own and carries the Guid
    /// of its default interface IVSPDFPrinter, so `new VSPDFPrinter()` creates a VSPDFPrinterClass.
    /// </summary>
    [ComImport()]
    [Guid("9AB6FDC1-60AA-4439-BBD6-3D5BBD399566")]
    [CoClass(typeof(VSPDFPrinterClass))]
    public interface VSPDFPrinter : IVSPDFPrinter
    {
    }
    
    /// <summary>
    /// Coclass interface of the viewer control: the default interface IVSPDFViewer together with the
    /// managed events of the source interface. It keeps the Guid of IVSPDFViewer.
    /// </summary>
    [ComImport()]
    [Guid("4C42DA1D-BA10-4A67-8716-B15EDFC7FEAE")]
    [CoClass(typeof(VSPDFViewerClass))]
    public interface VSPDFViewer : IVSPDFViewer, IVSPDFViewerEvents_Event
    {
    }
    
    /// <summary>
    /// Managed view of the source interface IVSPDFViewerEvents: one event per event method, each
    /// typed with the hidden delegate of the same name, so the parameter lists and ref directions
    /// are those of IVSPDFViewerEvents. The event provider that would advise
    /// IVSPDFViewerEvents_SinkHelper on the connection point is not part of this set.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface IVSPDFViewerEvents_Event
    {
        
        event IVSPDFViewerEvents_OnZoomChangedEventHandler OnZoomChanged;
        
        event IVSPDFViewerEvents_OnClickEventHandler OnClick;
        
        event IVSPDFViewerEvents_OnDblClickEventHandler OnDblClick;
        
        event IVSPDFViewerEvents_OnKeyPressEventHandler OnKeyPress;
        
        event IVSPDFViewerEvents_OnPageChangeEventHandler OnPageChange;
        
        event IVSPDFViewerEvents_OnOpenPasswordEventHandler OnOpenPassword;
        
        event IVSPDFViewerEvents_OnPrintProgressEventHandler OnPrintProgress;
        
        event IVSPDFViewerEvents_OnHyperlinkEventHandler OnHyperlink;
        
        event IVSPDFViewerEvents_OnContextPopupEventHandler OnContextPopup;
        
        event IVSPDFViewerEvents_OnCustomPaintEventHandler OnCustomPaint;
        
        event IVSPDFViewerEvents_OnLinkLoadFileEventHandler OnLinkLoadFile;
    }
    
    /// <summary>
    /// The events of IVSPDFViewerEvents_Event on the coclass; like its methods they are extern and
    /// carry no body of their own.
    /// </summary>
    public partial class VSPDFViewerClass
    {
        
        public virtual extern event IVSPDFViewerEvents_OnZoomChangedEventHandler OnZoomChanged;
        
        public virtual extern event IVSPDFViewerEvents_OnClickEventHandler OnClick;
        
        public virtual extern event IVSPDFViewerEvents_OnDblClickEventHandler OnDblClick;
        
        public virtual extern event IVSPDFViewerEvents_OnKeyPressEventHandler OnKeyPress;
        
        public virtual extern event IVSPDFViewerEvents_OnPageChangeEventHandler OnPageChange;
        
        public virtual extern event IVSPDFViewerEvents_OnOpenPasswordEventHandler OnOpenPassword;
        
        public virtual extern event IVSPDFViewerEvents_OnPrintProgressEventHandler OnPrintProgress;
        
        public virtual extern event IVSPDFViewerEvents_OnHyperlinkEventHandler OnHyperlink;
        
        public virtual extern event IVSPDFViewerEvents_OnContextPopupEventHandler OnContextPopup;
        
        public virtual extern event IVSPDFViewerEvents_OnCustomPaintEventHandler OnCustomPaint;
        
        public virtual extern event IVSPDFViewerEvents_OnLinkLoadFileEventHandler OnLinkLoadFile;
    }
    
    /// <summary>
    /// One entry of the document outline (a bookmark), handed out by nextOutline and taken back by
    /// nextOutline and navigateOutline. Read-only: Level is the entry's depth in the outline, Flags
    /// and Color are its style bits and its colour, both passed through as integers.
    /// </summary>
    [ComImport()]
    [Guid("96240E1B-28BD-4DF8-B4B2-26CF1ED7E7A6")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface VSPDFViewerOutline
    {
        
        [DispId(201)]
        int Level
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(201)]
            get;
        }
        
        [DispId(202)]
        string Text
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(202)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        [DispId(203)]
        int Flags
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(203)]
            get;
        }
        
        [DispId(204)]
        int Color
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(204)]
            get;
        }
    }
}
