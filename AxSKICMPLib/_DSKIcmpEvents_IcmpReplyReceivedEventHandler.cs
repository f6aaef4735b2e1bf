/*
 * Handler signature taking a sender and an IcmpReplyReceived event object.
 */
namespace AxSKICMPLib {
    public delegate void _DSKIcmpEvents_IcmpReplyReceivedEventHandler(object sender, _DSKIcmpEvents_IcmpReplyReceivedEvent e);
}
