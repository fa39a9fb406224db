/*
 * Declares the managed COM interop surface for a PDF viewer control. Calls on PdfClass, or on the
 * Pdf interface that `new Pdf()` resolves to, are sent through IDispatch to the COM object by
 * dispatch id, with string arguments marshaled as BSTRs. The event side runs through
 * _DPdfEvents_EventProvider, which gets the object's connection point container in its
 * constructor. Init then finds the event connection point and creates an empty list of sink
 * helpers. Dispose unadvises each listed helper by its cookie and releases the connection point.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace PdfLib
{
    /// <summary>
    /// ComImport with this Guid makes the runtime create the COM class for this type.
    /// ComSourceInterfaces names _DPdfEvents as its event source, in the null-terminated list form
    /// that attribute uses.
    /// </summary>
    [ComImport, Guid("CA8A9780-280D-11CF-A24D-444553540000"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("PdfLib._DPdfEvents\0\0"), TypeLibType((short) 34)]
    public class PdfClass : _DPdf, Pdf, _DPdfEvents_Event
    {
        /// <summary>
        /// None of the extern members here has a C# body; the runtime forwards each call to the COM
        /// object. Each DispId must equal the one on the _DPdf member of the same name, because
        /// dispatch goes by id, not by member order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern bool LoadFile([MarshalAs(UnmanagedType.BStr)] string fileName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void setShowToolbar(bool On);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void gotoFirstPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void gotoLastPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void gotoNextPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void gotoPreviousPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void setCurrentPage(int n);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void goForwardStack();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern void goBackwardStack();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern void setPageMode([MarshalAs(UnmanagedType.BStr)] string pageMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void setLayoutMode([MarshalAs(UnmanagedType.BStr)] string layoutMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void setNamedDest([MarshalAs(UnmanagedType.BStr)] string namedDest);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern void Print();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern void printWithDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x10)]
        public virtual extern void setZoom(float percent);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x11)]
        public virtual extern void setZoomScroll(float percent, float left, float top);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x12)]
        public virtual extern void setView([MarshalAs(UnmanagedType.BStr)] string viewMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x13)]
        public virtual extern void setViewScroll([MarshalAs(UnmanagedType.BStr)] string viewMode, float offset);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern void setViewRect(float left, float top, float width, float height);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x15)]
        public virtual extern void printPages(int from, int to);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x16)]
        public virtual extern void printPagesFit(int from, int to, bool shrinkToFit);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x17)]
        public virtual extern void printAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x18)]
        public virtual extern void printAllFit(bool shrinkToFit);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x19)]
        public virtual extern void setShowScrollbars(bool On);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        public virtual extern void AboutBox();
    }

    /// <summary>
    /// InterfaceIsIDispatch makes every call late-bound through IDispatch by DispId. Pdf declares
    /// the same Guid, so both interface types name the same COM interface.
    /// </summary>
    [ComImport, Guid("CA8A9781-280D-11CF-A24D-444553540000"), TypeLibType((short) 0x1010), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DPdf
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        bool LoadFile([MarshalAs(UnmanagedType.BStr)] string fileName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void setShowToolbar(bool On);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void gotoFirstPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void gotoLastPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void gotoNextPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void gotoPreviousPage();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        void setCurrentPage(int n);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(9)]
        void goForwardStack();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        void goBackwardStack();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        void setPageMode([MarshalAs(UnmanagedType.BStr)] string pageMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        void setLayoutMode([MarshalAs(UnmanagedType.BStr)] string layoutMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        void setNamedDest([MarshalAs(UnmanagedType.BStr)] string namedDest);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        void Print();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        void printWithDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x10)]
        void setZoom(float percent);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x11)]
        void setZoomScroll(float percent, float left, float top);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x12)]
        void setView([MarshalAs(UnmanagedType.BStr)] string viewMode);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x13)]
        void setViewScroll([MarshalAs(UnmanagedType.BStr)] string viewMode, float offset);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        void setViewRect(float left, float top, float width, float height);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x15)]
        void printPages(int from, int to);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x16)]
        void printPagesFit(int from, int to, bool shrinkToFit);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x17)]
        void printAll();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x18)]
        void printAllFit(bool shrinkToFit);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(0x19)]
        void setShowScrollbars(bool On);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-552)]
        void AboutBox();
    }

    /// <summary>
    /// Hidden sink object for _DPdfEvents. It only carries the cookie that Dispose hands back to
    /// Unadvise.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DPdfEvents_SinkHelper : _DPdfEvents
    {
        /// <summary>
        /// Advise cookie; 0 until a connection point has advised this helper.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal constructor, so code outside this assembly cannot create sink helpers.
        /// </summary>
        internal _DPdfEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    internal sealed partial class _DPdfEvents_EventProvider : _DPdfEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor. Init needs it to look up the connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Helpers whose cookies are still advised. Dispose unadvises each one.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Stays null until Init runs. Dispose checks it to decide whether any cleanup is needed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Must run after the constructor, which supplies the container. Until it runs, the
        /// connection point and helper list are both null, and Dispose skips all cleanup.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint ppCP;
            // The interface id is built from a 16-byte array in Guid byte order, which stores the
            // first three fields little-endian.
            Guid riid = new Guid(new byte[] { 130, 0x97, 0x8a, 0xca, 13, 40, 0xcf, 0x11, 0xa2, 0x4d, 0x44, 0x45, 0x53, 0x54, 0, 0 });
            // The container returns the connection point for that interface id through the out
            // parameter.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)ppCP;
            // The helper list starts empty, so a Dispose straight after Init unadvises nothing and
            // only releases the connection point.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void Dispose()
        {
            // Releases every sink still advised and the connection point itself (C# can't call Finalize).
            if (this.m_ConnectionPoint != null)
            {
                // Each cookie goes back to the same connection point that issued it, so helpers
                // must not be moved between providers.
                foreach (_DPdfEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Drops the runtime callable wrapper's reference to the connection point right
                // away rather than waiting for garbage collection.
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
            }
            // Called on every path, including when Init never ran and nothing was released.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// RCWContainer is the runtime callable wrapper of the COM object that raises the events.
        /// </summary>
        public _DPdfEvents_EventProvider(object RCWContainer)
        {
            // An explicit cast, so an object that does not implement IConnectionPointContainer
            // throws InvalidCastException here.
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)RCWContainer;
        }
    }

    /// <summary>
    /// The coclass interface: what `new Pdf()` creates is a PdfClass.
    /// </summary>
    [ComImport, Guid("CA8A9781-280D-11CF-A24D-444553540000"), CoClass(typeof(PdfClass))]
    public interface Pdf : _DPdf, _DPdfEvents_Event
    {
    }

    /// <summary>
    /// The viewer's source (event) interface; its GUID is the one Init looks up on the container.
    /// </summary>
    [ComImport, Guid("CA8A9782-280D-11CF-A24D-444553540000"), TypeLibType((short) 0x1000), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DPdfEvents
    {
    }

    /// <summary>
    /// The .NET event face of _DPdfEvents, served by _DPdfEvents_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(_DPdfEvents), typeof(_DPdfEvents_EventProvider)), TypeLibType((short) 0x10), ComVisible(false)]
    public interface _DPdfEvents_Event
    {
    }
}
