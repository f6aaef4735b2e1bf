/*
 * Handler signature taking a sender and a PingReplyReceived2 event object.
 */
namespace AxSKICMPLib {
    public delegate void _DSKIcmpEvents_PingReplyReceived2EventHandler(object sender, _DSKIcmpEvents_PingReplyReceived2Event e);
}
