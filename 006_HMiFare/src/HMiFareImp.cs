namespace HMiFare {
    using System;
    using System.Runtime.InteropServices;

    // Coclass interface and event interface of the type library, which the interop file uses
    // but does not declare.
    [ComImport()]
    [Guid("6C0F3101-AE77-48BD-B9E4-90C214AD0226")]
    [CoClass(typeof(HMiFareImpClass))]
    public interface HMiFareImp : IHMiFareImp, IHMiFareImpEvents_Event {
    }

    [ComVisible(false)]
    [ComEventInterface(typeof(IHMiFareImpEvents), typeof(IHMiFareImpEvents_EventProvider))]
    public interface IHMiFareImpEvents_Event {
        event IHMiFareImpEvents_CardEventHandler Card;
    }

    internal sealed partial class IHMiFareImpEvents_EventProvider {
        event IHMiFareImpEvents_CardEventHandler IHMiFareImpEvents_Event.Card {
            add { add_Card(value); }
            remove { remove_Card(value); }
        }

        // Called by Dispose: detaches every sink still advised and releases the connection point.
        private void Finalize() {
            if (m_ConnectionPoint == null) return;
            foreach (IHMiFareImpEvents_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
            Marshal.ReleaseComObject(m_ConnectionPoint);
        }
    }
}
