/*
 * Forwards each callback of the _DSKIcmpEvents interface to its matching public delegate field, so
 * managed code receives ICMP, ping and traceroute notifications as ordinary delegate calls. A
 * callback whose delegate is null is dropped, so an event with no subscriber raises no error. The
 * delegates and m_dwCookie are public, so code outside the class can attach handlers and keep the
 * cookie. The constructor is internal, so only code in this assembly can create a sink.
 */
namespace SKICMPLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM callers
    /// reach this object only through the interfaces it implements, here _DSKIcmpEvents. FHidden
    /// marks the type as hidden in type-library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DSKIcmpEvents_SinkHelper : _DSKIcmpEvents
    {
        /// <summary>
        /// There is one delegate slot per event method. A null slot means nothing is subscribed,
        /// and the matching callback returns without doing anything.
        /// </summary>
        public _DSKIcmpEvents_IcmpReplyReceivedEventHandler m_IcmpReplyReceivedDelegate;
        public _DSKIcmpEvents_IcmpCompletedEventHandler m_IcmpCompletedDelegate;
        public _DSKIcmpEvents_PingReplyReceivedEventHandler m_PingReplyReceivedDelegate;
        public _DSKIcmpEvents_TracerouteReplyReceivedEventHandler m_TracerouteReplyReceivedDelegate;
        public _DSKIcmpEvents_PingCompletedEventHandler m_PingCompletedDelegate;
        public _DSKIcmpEvents_TracerouteCompletedEventHandler m_TracerouteCompletedDelegate;
        public _DSKIcmpEvents_PingReplyReceived2EventHandler m_PingReplyReceived2Delegate;
        public _DSKIcmpEvents_TracerouteReplyReceived2EventHandler m_TracerouteReplyReceived2Delegate;

        /// <summary>
        /// This integer cookie is kept alongside the delegates. The constructor sets it to 0, and
        /// nothing in this class reads it.
        /// </summary>
        public int m_dwCookie;

        public void IcmpCompleted()
        {
            // The field is copied into a local before the null test, so a handler removed by
            // another thread between the test and the call cannot cause a null dereference. Every
            // other callback uses the same pattern.
            _DSKIcmpEvents_IcmpCompletedEventHandler handler = this.m_IcmpCompletedDelegate;
            if (handler != null)
            {
                handler();
            }
        }

        public void IcmpReplyReceived(string strRemoteAddress, string strMessage, short nStatus)
        {
            _DSKIcmpEvents_IcmpReplyReceivedEventHandler handler = this.m_IcmpReplyReceivedDelegate;
            if (handler != null)
            {
                handler(strRemoteAddress, strMessage, nStatus);
            }
        }

        public void PingCompleted()
        {
            _DSKIcmpEvents_PingCompletedEventHandler handler = this.m_PingCompletedDelegate;
            if (handler != null)
            {
                handler();
            }
        }

        public void PingReplyReceived(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, string strCountHopsInfo)
        {
            _DSKIcmpEvents_PingReplyReceivedEventHandler handler = this.m_PingReplyReceivedDelegate;
            if (handler != null)
            {
                handler(strRemoteAddress, lStatus, strReplyingAddress, strResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, strCountHopsInfo);
            }
        }

        /// <summary>
        /// This carries the same data as PingReplyReceived, but the address and hop-info arguments
        /// arrive as object rather than string. They are passed on unchanged, with no conversion.
        /// </summary>
        public void PingReplyReceived2(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, object varCountHopsInfo)
        {
            _DSKIcmpEvents_PingReplyReceived2EventHandler handler = this.m_PingReplyReceived2Delegate;
            if (handler != null)
            {
                handler(varRemoteAddress, lStatus, varReplyingAddress, varResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, varCountHopsInfo);
            }
        }

        public void TracerouteCompleted()
        {
            _DSKIcmpEvents_TracerouteCompletedEventHandler handler = this.m_TracerouteCompletedDelegate;
            if (handler != null)
            {
                handler();
            }
        }

        public void TracerouteReplyReceived(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket)
        {
            _DSKIcmpEvents_TracerouteReplyReceivedEventHandler handler = this.m_TracerouteReplyReceivedDelegate;
            if (handler != null)
            {
                handler(strRemoteAddress, lStatus, strReplyingAddress, strResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, nHop, nPacket);
            }
        }

        /// <summary>
        /// This works like TracerouteReplyReceived, but the addresses are typed as object. nHop and
        /// nPacket are forwarded as they are.
        /// </summary>
        public void TracerouteReplyReceived2(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket)
        {
            _DSKIcmpEvents_TracerouteReplyReceived2EventHandler handler = this.m_TracerouteReplyReceived2Delegate;
            if (handler != null)
            {
                handler(varRemoteAddress, lStatus, varReplyingAddress, varResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, nHop, nPacket);
            }
        }

        /// <summary>
        /// The sink starts with every delegate null and the cookie at 0, so every incoming callback
        /// is ignored until a handler is assigned.
        /// </summary>
        internal _DSKIcmpEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_IcmpReplyReceivedDelegate = null;
            this.m_IcmpCompletedDelegate = null;
            this.m_PingReplyReceivedDelegate = null;
            this.m_TracerouteReplyReceivedDelegate = null;
            this.m_PingCompletedDelegate = null;
            this.m_TracerouteCompletedDelegate = null;
            this.m_PingReplyReceived2Delegate = null;
            this.m_TracerouteReplyReceived2Delegate = null;
        }
    }
}
