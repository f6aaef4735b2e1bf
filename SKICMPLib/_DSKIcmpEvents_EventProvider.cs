/*
 * Exposes the COM component's outgoing event interface as eight .NET events by bridging them to a
 * COM connection point. Each handler added gets its own sink helper, which is advised on the
 * connection point. The returned cookie and the handler are stored in that helper, and the helper
 * goes into one list shared by all eight events. Removing a handler finds its helper by delegate
 * equality and unadvises it with the stored cookie; if it was the last helper of any event, the
 * connection point is released and the list dropped. The connection point is looked up lazily on
 * the first add, and Dispose unadvises whatever is still advised.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace SKICMPLib
{
        /// <summary>
        /// Implements the event interface so callers subscribe with ordinary += and -=. Every
        /// accessor and Dispose lock on the instance itself, so they serialize against each other
        /// and against any outside code that locks the same object.
        /// </summary>
        internal sealed class _DSKIcmpEvents_EventProvider : _DSKIcmpEvents_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor and read only by Init, which asks it for the connection point
        /// each time the provider goes from no handlers to one.
        /// </summary>
        IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds the sink helpers of all eight events together, in the order they were added. It is
        /// null before the first add and again after the last removal or Dispose. Each entry
        /// carries the cookie needed to unadvise it.
        /// </summary>
        ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first handler is added and again after the last one is removed or Dispose
        /// runs. The add accessors treat null as the cue to run Init, and Dispose uses it to decide
        /// whether anything needs releasing.
        /// </summary>
        IConnectionPoint m_ConnectionPoint = null;

        /// <summary>
        /// Looks up the connection point and starts a fresh, empty helper list. It must run before
        /// any Advise, and the add accessors call it only when the connection point is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pCP = null;
            // The container is asked for the connection point of the outgoing event interface
            // that the component fires.
            Guid eventsInterfaceId = typeof(_DSKIcmpEvents).GUID;
            // If the component has no such connection point, the error HRESULT surfaces as an
            // exception before either field is assigned.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsInterfaceId, out pCP);
            this.m_ConnectionPoint = pCP;
            // The list is created here rather than in the constructor so that it is rebuilt after
            // the last removal has set it to null.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each subscription gets its own advised sink, so adding the same delegate twice advises
        /// two sinks and takes two removals to undo.
        /// </summary>
        public event _DSKIcmpEvents_IcmpReplyReceivedEventHandler IcmpReplyReceived
        {
            add {
                lock (this)
                {
                    // The first add, or the first one after everything was released, looks up the
                    // connection point; later adds reuse it.
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    // Advise registers the sink with the component and returns the cookie
                    // identifying this one registration; if it throws, no helper is stored.
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    // This provider sets only this event's delegate field on the helper. The other
                    // events' remove accessors therefore skip this helper because their field on
                    // it is null.
                    oSink.m_IcmpReplyReceivedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    // Nothing has been added since the last release, so there is nothing to
                    // unadvise.
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    // The count covers the helpers of all eight events, not just this one.
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    // The loop stops at the first match, so each call removes at most one
                    // subscription. Removing a delegate that was never added leaves everything
                    // unchanged.
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same method on the same object matches the stored one.
                        if (oSink.m_IcmpReplyReceivedDelegate != null && oSink.m_IcmpReplyReceivedDelegate.Equals(value))
                        {
                            // The helper leaves the list before Unadvise. Because the loop breaks
                            // right after, the index shift caused by RemoveAt never reaches a
                            // later iteration.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // The stored cookie tells the connection point which registration to
                            // drop.
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            // helperCount was read before RemoveAt, so a value of 1 means the list
                            // is now empty. For example, with one IcmpReplyReceived and one
                            // PingCompleted handler, removing the first sees 2 and keeps the
                            // connection point; removing the second then sees 1 and releases it.
                            if (helperCount <= 1)
                            {
                                // Releases this provider's reference on the connection point
                                // wrapper. Clearing both fields below lets the next add run Init
                                // again.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the IcmpReplyReceived pattern but stores the handler in the helper's
        /// IcmpCompleted field.
        /// </summary>
        public event _DSKIcmpEvents_IcmpCompletedEventHandler IcmpCompleted
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    // The helper's other delegate fields stay untouched, which is what keeps this
                    // helper invisible to the other events' remove loops.
                    oSink.m_IcmpCompletedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (oSink.m_IcmpCompletedDelegate != null && oSink.m_IcmpCompletedDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            // Helpers of other events count here too, so removing this event's
                            // only handler keeps the connection point while any other event still
                            // has one.
                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's PingReplyReceived field.
        /// </summary>
        public event _DSKIcmpEvents_PingReplyReceivedEventHandler PingReplyReceived
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_PingReplyReceivedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // A helper whose PingReplyReceived field is null belongs to another event
                        // and is skipped without being unadvised.
                        if (oSink.m_PingReplyReceivedDelegate != null && oSink.m_PingReplyReceivedDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's TracerouteReplyReceived
        /// field.
        /// </summary>
        public event _DSKIcmpEvents_TracerouteReplyReceivedEventHandler TracerouteReplyReceived
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_TracerouteReplyReceivedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (oSink.m_TracerouteReplyReceivedDelegate != null && oSink.m_TracerouteReplyReceivedDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's PingCompleted field.
        /// </summary>
        public event _DSKIcmpEvents_PingCompletedEventHandler PingCompleted
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_PingCompletedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Only this event's field is compared, so an equal delegate subscribed to
                        // a different event is left alone.
                        if (oSink.m_PingCompletedDelegate != null && oSink.m_PingCompletedDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's TracerouteCompleted field.
        /// </summary>
        public event _DSKIcmpEvents_TracerouteCompletedEventHandler TracerouteCompleted
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_TracerouteCompletedDelegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (oSink.m_TracerouteCompletedDelegate != null && oSink.m_TracerouteCompletedDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's PingReplyReceived2 field,
        /// which is separate from the PingReplyReceived field.
        /// </summary>
        public event _DSKIcmpEvents_PingReplyReceived2EventHandler PingReplyReceived2
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_PingReplyReceived2Delegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (oSink.m_PingReplyReceived2Delegate != null && oSink.m_PingReplyReceived2Delegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Follows the same add and remove pattern, using the helper's TracerouteReplyReceived2
        /// field, which is separate from the TracerouteReplyReceived field.
        /// </summary>
        public event _DSKIcmpEvents_TracerouteReplyReceived2EventHandler TracerouteReplyReceived2
        {
            add {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                        this.Init();

                    _DSKIcmpEvents_SinkHelper oSink = new _DSKIcmpEvents_SinkHelper();
                    int cookie;
                    this.m_ConnectionPoint.Advise(oSink, out cookie);
                    oSink.m_dwCookie = cookie;
                    oSink.m_TracerouteReplyReceived2Delegate = value;
                    this.m_aEventSinkHelpers.Add(oSink);
                }
            }
            remove {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                        return;

                    int helperCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < helperCount; i++)
                    {
                        _DSKIcmpEvents_SinkHelper oSink = (_DSKIcmpEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        if (oSink.m_TracerouteReplyReceived2Delegate != null && oSink.m_TracerouteReplyReceived2Delegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);

                            // As in every other remove accessor, release happens only when this
                            // removal emptied the shared list.
                            if (helperCount <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only stores the container; no COM call is made until the first handler is added.
        /// </summary>
        public _DSKIcmpEvents_EventProvider(Object container)
        {
            // The cast throws InvalidCastException when the object does not support
            // IConnectionPointContainer, so a wrong container fails here rather than at the first
            // add.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }
        /// <summary>
        /// Unadvises every sink still advised and releases the connection point, as the removal
        /// of the last handler does.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                // A second call, or a call before any handler was added, finds the connection
                // point null and goes straight to SuppressFinalize.
                if (this.m_ConnectionPoint != null)
                {
                    // The list can be iterated without a null check because Init sets it together
                    // with the connection point, and every release path clears both together.
                    foreach (_DSKIcmpEvents_SinkHelper oSink in this.m_aEventSinkHelpers)
                        this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    // With both fields cleared, a later add runs Init again, so the provider can
                    // take handlers again after Dispose.
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Asks the runtime to skip finalization of this instance; it is called even when there
            // was nothing to release.
            GC.SuppressFinalize(this);
        }
    }
}
