/*
 * Receives each callback of the SKICMPLib._DSKIcmpEvents interface and forwards it to the owning
 * AxSKIcmp by calling that control's matching RaiseOn method. Reply callbacks pack their arguments
 * into a new object of the matching _DSKIcmpEvents_*Event type. Completion callbacks pass a fresh,
 * empty EventArgs. In every call the parent control is passed as the sender, so handlers see the
 * control rather than this forwarding object.
 */
namespace AxSKICMPLib {
    using System;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// Suppresses a generated class interface, so COM callers reach this object only through the
    /// _DSKIcmpEvents interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxSKIcmpEventMulticaster : SKICMPLib._DSKIcmpEvents {
        
        /// <summary>
        /// The control whose events are raised; it is set once in the constructor and used by every
        /// callback, so it must be non-null before any callback arrives.
        /// </summary>
        private AxSKIcmp parent;
        
        public AxSKIcmpEventMulticaster(AxSKIcmp parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// Arguments go into the event object in the order they arrive, with no conversion or
        /// checking.
        /// </summary>
        public virtual void IcmpReplyReceived(string strRemoteAddress, string strMessage, short nStatus) {
            this.parent.RaiseOnIcmpReplyReceived(parent, new _DSKIcmpEvents_IcmpReplyReceivedEvent(strRemoteAddress, strMessage, nStatus));
        }
        
        public virtual void IcmpCompleted() {
            this.parent.RaiseOnIcmpCompleted(parent, new System.EventArgs());
        }
        
        public virtual void PingReplyReceived(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, string strCountHopsInfo) {
            this.parent.RaiseOnPingReplyReceived(parent, new _DSKIcmpEvents_PingReplyReceivedEvent(strRemoteAddress, lStatus, strReplyingAddress, strResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, strCountHopsInfo));
        }
        
        public virtual void TracerouteReplyReceived(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket) {
            this.parent.RaiseOnTracerouteReplyReceived(parent, new _DSKIcmpEvents_TracerouteReplyReceivedEvent(strRemoteAddress, lStatus, strReplyingAddress, strResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, nHop, nPacket));
        }
        
        public virtual void PingCompleted() {
            this.parent.RaiseOnPingCompleted(parent, new System.EventArgs());
        }
        
        public virtual void TracerouteCompleted() {
            this.parent.RaiseOnTracerouteCompleted(parent, new System.EventArgs());
        }
        
        /// <summary>
        /// Same shape as PingReplyReceived, except that the address and hop-info arguments arrive
        /// as object rather than string and are forwarded unchanged.
        /// </summary>
        public virtual void PingReplyReceived2(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, object varCountHopsInfo) {
            this.parent.RaiseOnPingReplyReceived2(parent, new _DSKIcmpEvents_PingReplyReceived2Event(varRemoteAddress, lStatus, varReplyingAddress, varResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, varCountHopsInfo));
        }
        
        public virtual void TracerouteReplyReceived2(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket) {
            this.parent.RaiseOnTracerouteReplyReceived2(parent, new _DSKIcmpEvents_TracerouteReplyReceived2Event(varRemoteAddress, lStatus, varReplyingAddress, varResolvedReplyingAddress, nDataSize, lRoundTripTime, nTTL, nHop, nPacket));
        }
    }
}
