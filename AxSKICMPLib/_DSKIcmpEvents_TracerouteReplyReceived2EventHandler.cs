/*
 * Handler signature taking a sender and a TracerouteReplyReceived2 event object.
 */
namespace AxSKICMPLib {
    public delegate void _DSKIcmpEvents_TracerouteReplyReceived2EventHandler(object sender, _DSKIcmpEvents_TracerouteReplyReceived2Event e);
}
