/*
 * A managed proxy for a native COM ICMP component. Creating SKIcmpClass creates the native object,
 * and every option property, method and event forwards to it by DispId. Callers set the option
 * properties, manage a list of destination addresses, send echo requests, and get results back
 * either as ref VARIANT arguments or as events. _DSKIcmpEvents_SinkHelper implements the
 * component's event interface, and each call it receives goes unchanged to its matching delegate
 * field when one is set. Properties and methods share one DispId numbering, so no two members may
 * use the same number.
 */
namespace SKICMPLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// With ComImport, creating this class creates the native object through COM by this Guid, and
    /// no managed code runs; FLicensed means creation can need a license. The ComSourceInterfaces
    /// string is a null-separated list ending in a double null, naming _DSKIcmpEvents as the event
    /// source.
    /// </summary>
    [ComImport, Guid("3A86F1F2-4921-4C75-AF2C-A1AA241E12BA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("SKICMPLib._DSKIcmpEvents\0\0")]
    public class SKIcmpClass : _DSKIcmp, SKIcmp, _DSKIcmpEvents_Event
    {
        /// <summary>
        /// The option properties and the events are extern too: the runtime forwards them to the COM
        /// object by DispId and through _DSKIcmpEvents_Event's provider.
        /// </summary>
        [DispId(1)]
        public virtual extern short optCheckIfExists { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)] set; }
        /// <summary>
        /// The DispId on the property and on both of its accessors name one member, so all three
        /// must stay equal if the number ever changes.
        /// </summary>
        [DispId(2)]
        public virtual extern short optResolve { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)] set; }
        /// <summary>
        /// Like most options this is a short, so the largest timeout that can be set or read is
        /// 32,767, in whatever unit the component uses.
        /// </summary>
        [DispId(3)]
        public virtual extern short optTimeout { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)] set; }
        [DispId(4)]
        public virtual extern short optTimestamp { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)] set; }
        [DispId(5)]
        public virtual extern short optTTL { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)] set; }
        [DispId(6)]
        public virtual extern short optTOS { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)] set; }
        [DispId(7)]
        public virtual extern short optCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)] set; }
        [DispId(8)]
        public virtual extern short optSize { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)] set; }
        [DispId(9)]
        public virtual extern short optDoNotFragment { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)] set; }
        [DispId(10)]
        public virtual extern short optRecordRoute { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)] set; }
        [DispId(11)]
        public virtual extern short optTraceRoute { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)] set; }
        [DispId(12)]
        public virtual extern short optNotify { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)] set; }
        /// <summary>
        /// The DispIds jump from 12 to 22 because 13 through 21 belong to the methods below, which
        /// share the same numbering as the properties.
        /// </summary>
        [DispId(22)]
        public virtual extern short optTraceRouteMaxHopsNumber { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(22)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(22)] set; }
        /// <summary>
        /// optInterval is the only int option, so a value such as 40,000 fits here but would
        /// overflow any of the short options.
        /// </summary>
        [DispId(26)]
        public virtual extern int optInterval { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(26)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(26)] set; }
        /// <summary>
        /// DispIds 27 and 28 between this and optInterval are PingGetReply and TracerouteGetReply.
        /// </summary>
        [DispId(29)]
        public virtual extern short optAutoSave { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(29)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(29)] set; }
        [DispId(32)]
        public virtual extern short optTraceroutePacketCount { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(32)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(32)] set; }
        /// <summary>
        /// The last option, DispId 33, follows optTraceroutePacketCount at 32, with 30 and 31 taken
        /// by ICMPSendEchoRequest2 and Shutdown.
        /// </summary>
        [DispId(33)]
        public virtual extern short optUseIpProtocolVersion { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(33)] get; [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(33)] set; }
        /// <summary>
        /// Each event's handler type must take the same arguments as the sink helper method of the
        /// same name, because that method passes the component's arguments on in the same order.
        /// </summary>
        public virtual extern event _DSKIcmpEvents_IcmpReplyReceivedEventHandler IcmpReplyReceived;
        public virtual extern event _DSKIcmpEvents_IcmpCompletedEventHandler IcmpCompleted;
        /// <summary>
        /// The ping reply carries a status, both addresses, the data size, the round-trip time, the
        /// TTL and a hop-count string, which is the same set PingGetReply fills in.
        /// </summary>
        public virtual extern event _DSKIcmpEvents_PingReplyReceivedEventHandler PingReplyReceived;
        /// <summary>
        /// Compared with the ping reply, the traceroute reply drops the hop-count string and adds
        /// nHop and nPacket as shorts, matching the extra fields of TracerouteGetReply.
        /// </summary>
        public virtual extern event _DSKIcmpEvents_TracerouteReplyReceivedEventHandler TracerouteReplyReceived;
        /// <summary>
        /// The completion events take no arguments, so a handler that needs results must have
        /// collected them from the reply events or the GetReply methods.
        /// </summary>
        public virtual extern event _DSKIcmpEvents_PingCompletedEventHandler PingCompleted;
        public virtual extern event _DSKIcmpEvents_TracerouteCompletedEventHandler TracerouteCompleted;
        /// <summary>
        /// Handlers here must cast or convert each object argument themselves, while the status,
        /// size, time and TTL still arrive as int and short.
        /// </summary>
        public virtual extern event _DSKIcmpEvents_PingReplyReceived2EventHandler PingReplyReceived2;
        public virtual extern event _DSKIcmpEvents_TracerouteReplyReceived2EventHandler TracerouteReplyReceived2;
        /// <summary>
        /// Each extern method forwards to the COM object by its DispId, so every DispId must match
        /// the component's dispatch interface. Renaming a method here changes nothing, but changing
        /// a DispId calls a different member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern short CountDestinationAddressEntries();
        /// <summary>
        /// The managed string is marshaled as a BSTR for the call, and the int result is returned
        /// as the component produced it, with no conversion.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
        public virtual extern int AddDestinationAddressEntry([MarshalAs(UnmanagedType.BStr)] string bstrDestinationAddress);
        /// <summary>
        /// Entries are removed by their address text rather than by index, so the string must match
        /// the one that was added.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
        public virtual extern void DeleteDestinationAddressEntry([MarshalAs(UnmanagedType.BStr)] string bstrDestinationAddress);
        /// <summary>
        /// The count and indexes are short, so no value above 32,767 can be passed or returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x10)]
        public virtual extern int GetDestinationAddressByIndex(short nIndex, [MarshalAs(UnmanagedType.BStr)] ref string pbstrDestinationAddress);
        /// <summary>
        /// A ref BStr is sent in and replaced in place by the string the component writes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern int GetAnyActiveDestinationAddress([MarshalAs(UnmanagedType.BStr)] ref string pbstrDestinationAddress, ref short pnIndex);
        /// <summary>
        /// GetAnyActiveDestinationAddress writes its index into a short, the same type as
        /// nPrevIndex here, so that index can be passed straight into this call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern int GetNextActiveDestinationAddress(short nPrevIndex, [MarshalAs(UnmanagedType.BStr)] ref string pbstrDestinationAddress, ref short pnIndex);
        /// <summary>
        /// DispIds mix hex and decimal. For example, 0x13 is 19, so ICMPSendEchoRequest and
        /// ICMPReset (20) are adjacent.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x13)]
        public virtual extern int ICMPSendEchoRequest([MarshalAs(UnmanagedType.BStr)] string bstrDestinationAddress);
        /// <summary>
        /// ICMPReset (20), ResetICMPSettings (0x17), PingReset (0x18) and TraceRouteReset (0x19)
        /// are four separate members with distinct DispIds, so calling one does not call the
        /// others.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern void ICMPReset();
        /// <summary>
        /// nOverWrite is a short rather than a bool, so the caller passes a numeric flag in
        /// whatever form the component expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x15)]
        public virtual extern int ImportDestinationAddressList([MarshalAs(UnmanagedType.BStr)] string bstrMachineName, short nOverWrite);
        /// <summary>
        /// 0x17 is 23. DispId 22 in between is optTraceRouteMaxHopsNumber.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern void ResetICMPSettings();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern void PingReset();
        /// <summary>
        /// 0x19 is 25, and 26 is optInterval, so the resets end just before the int option.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x19)]
        public virtual extern void TraceRouteReset();
        /// <summary>
        /// UnmanagedType.Struct marshals each object as a VARIANT. Through ref, the component
        /// writes every reply field back, and callers must check the runtime type of each value.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1b)]
        public virtual extern int PingGetReply([MarshalAs(UnmanagedType.Struct)] ref object pvarRemoteAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarStatus, [MarshalAs(UnmanagedType.Struct)] ref object pvarReplyingAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarResolvedReplyingAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarDataSize, [MarshalAs(UnmanagedType.Struct)] ref object pvarRoundTripTime, [MarshalAs(UnmanagedType.Struct)] ref object pvarTTL, [MarshalAs(UnmanagedType.Struct)] ref object pvarCountHopsInfo);
        /// <summary>
        /// The first seven arguments match PingGetReply. The eighth and ninth, pvarHop and
        /// pvarPacket, replace pvarCountHopsInfo and hold the same values as nHop and nPacket in
        /// the traceroute reply event.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1c)]
        public virtual extern int TracerouteGetReply([MarshalAs(UnmanagedType.Struct)] ref object pvarRemoteAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarStatus, [MarshalAs(UnmanagedType.Struct)] ref object pvarReplyingAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarResolvedReplyingAddress, [MarshalAs(UnmanagedType.Struct)] ref object pvarDataSize, [MarshalAs(UnmanagedType.Struct)] ref object pvarRoundTripTime, [MarshalAs(UnmanagedType.Struct)] ref object pvarTTL, [MarshalAs(UnmanagedType.Struct)] ref object pvarHop, [MarshalAs(UnmanagedType.Struct)] ref object pvarPacket);
        /// <summary>
        /// Unlike ICMPSendEchoRequest, this takes the destination as a VARIANT passed by value, so
        /// any value a VARIANT can hold can be sent, and nothing is written back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
        public virtual extern int ICMPSendEchoRequest2([MarshalAs(UnmanagedType.Struct)] object varDestinationAddress);
        /// <summary>
        /// Shutdown returns a short, unlike the reset methods, which return nothing. 0x1f is 31,
        /// the number after ICMPSendEchoRequest2.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x1f)]
        public virtual extern short Shutdown();
        /// <summary>
        /// -552 is the standard dispatch id for the About box.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(-552)]
        public virtual extern void AboutBox();
    }
}
