/*
 * Handler signature taking a sender and a TracerouteReplyReceived event object.
 */
namespace AxSKICMPLib {
    public delegate void _DSKIcmpEvents_TracerouteReplyReceivedEventHandler(object sender, _DSKIcmpEvents_TracerouteReplyReceivedEvent e);
}
