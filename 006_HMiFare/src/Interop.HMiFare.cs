/*
 * Lets .NET code drive a COM component through the IHMiFareImp dispatch interface, with
 * HMiFareImpClass as the runtime-backed class, and lets it receive that component's Card callback
 * as a delegate. Subscribing goes through the event provider, which finds the connection point on
 * the first add. It then advises a new sink helper for each handler and keeps that sink together
 * with the cookie Advise returned. When the component fires Card, the sink forwards the int status
 * to its stored delegate. Unsubscribing finds the matching sink, unadvises its cookie and releases
 * the connection point once no sinks remain.
 */
namespace HMiFare {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// add_Card hands each instance to the connection point as the callback object, so one instance
    /// carries exactly one handler and one advise cookie.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IHMiFareImpEvents_SinkHelper : IHMiFareImpEvents {
        
        public IHMiFareImpEvents_CardEventHandler m_CardDelegate;
        
        /// <summary>
        /// This is the cookie from Advise; remove_Card passes it to Unadvise so that only this sink
        /// is detached.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// This runs when the COM source fires through IHMiFareImpEvents; a sink whose delegate is
        /// null ignores the call.
        /// </summary>
        public void Card(int status) {
            if ((m_CardDelegate != null)) {
                m_CardDelegate(status);
            }
        }
        
        /// <summary>
        /// A sink starts with no cookie and no handler; add_Card sets the cookie and then the
        /// delegate after Advise returns.
        /// </summary>
        internal IHMiFareImpEvents_SinkHelper() {
            m_dwCookie = 0;
            m_CardDelegate = null;
        }
    }
    
    // Handles calling connection points
    internal sealed partial class IHMiFareImpEvents_EventProvider : IHMiFareImpEvents_Event, IDisposable {
        
        // Private fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// This field is null before the first add and again after the last remove, and remove_Card
        /// relies on that null to see that nothing is subscribed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Only add_Card calls this, under the lock, and it needs the container that the
        /// constructor stored.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The interface ID comes from the fixed byte table, and FindConnectionPoint looks up
            // the container's outgoing interface for it.
            Guid tmp_guid = new Guid(new byte[] { 126, 80, 168, 139, 98, 42, 182, 78, 140, 192, 29, 26, 219, 113, 36, 171 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out pCP);
            this.m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(pCP));
            // A fresh list means that subscribing again after a full unsubscribe starts empty.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        public void add_Card(IHMiFareImpEvents_CardEventHandler handler) {
            // Both add_Card and remove_Card lock on the provider itself, so their changes to the
            // list and the connection point never interleave.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IHMiFareImpEvents_SinkHelper sinkHelper = new IHMiFareImpEvents_SinkHelper();
                int cookie = 0;
                // Advise registers the sink first, so the sink is listed only once Advise has
                // returned a cookie.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_CardDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only the first sink whose delegate equals the handler is removed, so a handler added
        /// twice needs two removes. An unknown handler, or a call made before any add, changes
        /// nothing.
        /// </summary>
        public void remove_Card(IHMiFareImpEvents_CardEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); index = (index + 1)) {
                        IHMiFareImpEvents_SinkHelper sinkHelper = ((IHMiFareImpEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_CardDelegate != null) 
                                    && sinkHelper.m_CardDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // cnt is the count taken before RemoveAt, so a value of 1 means the
                            // list has just become empty; the connection point is then released
                            // and both fields are reset, so the next add_Card runs Init again.
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stopping here matters because RemoveAt shifted the later items and
                            // cnt is now one too high.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The constructor only casts and stores the container, failing if the object lacks
        /// IConnectionPointContainer; no connection is made until the first subscription.
        /// </summary>
        public IHMiFareImpEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        public void Dispose() {
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Each method is called through IDispatch by its DispId, and string arguments and results are
    /// marshaled as BSTRs.
    /// </summary>
    [ComImport()]
    [Guid("6C0F3101-AE77-48BD-B9E4-90C214AD0226")]
    [TypeLibType(((short)(4160)))]
    public interface IHMiFareImp {
        
        [DispId(201)]
        bool detectRWD();
        
        [DispId(202)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string read();
        
        [DispId(203)]
        bool write([In(), MarshalAs(UnmanagedType.BStr)] string info);
        
        [DispId(204)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getVersion();
        
        [DispId(205)]
        bool autoMode([In()] bool enabled);
        
        [DispId(206)]
        bool halt();
        
        /// <summary>
        /// The byte parameter has the same type as the result of getLastError.
        /// </summary>
        [DispId(207)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getErrorDescription([In()] byte errorId);
        
        [DispId(208)]
        byte getLastError();
        
        [DispId(209)]
        bool request();
    }
    
    /// <summary>
    /// This delegate is hidden from COM, and its signature matches IHMiFareImpEvents.Card, so the
    /// sink can call it directly with the status.
    /// </summary>
    [ComVisible(false)]
    public delegate void IHMiFareImpEvents_CardEventHandler([In()] int status);
    
    /// <summary>
    /// The short value 2 is ComInterfaceType.InterfaceIsIDispatch, so callbacks arrive through
    /// IDispatch and are matched by DispId.
    /// </summary>
    [ComImport()]
    [Guid("8BA8507E-2A62-4EB6-8CC0-1D1ADB7124AB")]
    [InterfaceType(((short)(2)))]
    [TypeLibType(((short)(4096)))]
    public interface IHMiFareImpEvents {
        
        [DispId(201)]
        void Card([In()] int status);
    }
    
    /// <summary>
    /// ComSourceInterfaces names the event interface that the runtime connects when handlers are
    /// added to Card.
    /// </summary>
    [ComImport()]
    [Guid("A0AF07F2-38C5-4495-9DF5-162642346A03")]
    [TypeLibType(((short)(2)))]
    [ClassInterface(((short)(0)))]
    [ComSourceInterfaces("HMiFare.IHMiFareImpEvents\0\0")]
    public class HMiFareImpClass : IHMiFareImp, HMiFareImp, IHMiFareImpEvents_Event {
        
        /// <summary>
        /// The runtime implements adding and removing handlers for this extern event.
        /// </summary>
        public virtual extern event IHMiFareImpEvents_CardEventHandler Card;
        
        /// <summary>
        /// Every extern method here is implemented by the runtime as a call into the COM object
        /// under the same DispId as in IHMiFareImp.
        /// </summary>
        [DispId(201)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool detectRWD();
        
        [DispId(202)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string read();
        
        [DispId(203)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool write([In()] [MarshalAs(UnmanagedType.BStr)] string info);
        
        [DispId(204)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getVersion();
        
        [DispId(205)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool autoMode([In()] bool enabled);
        
        [DispId(206)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool halt();
        
        [DispId(207)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getErrorDescription([In()] byte errorId);
        
        [DispId(208)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern byte getLastError();
        
        /// <summary>
        /// Like the other methods, request returns the COM object's bool result unchanged.
        /// </summary>
        [DispId(209)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool request();
    }
}
