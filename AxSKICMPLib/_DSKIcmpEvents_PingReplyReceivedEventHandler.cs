/*
 * Handler signature taking a sender and a PingReplyReceived event object.
 */
namespace AxSKICMPLib {
    public delegate void _DSKIcmpEvents_PingReplyReceivedEventHandler(object sender, _DSKIcmpEvents_PingReplyReceivedEvent e);
}
