/*
 * Declares the managed COM interop surface for a COM control, reached entirely through IDispatch.
 * _DSKIcmp holds the option properties and the calls that manage a destination address list, send
 * echo requests, reset state and read back ping and traceroute replies. _DSKIcmpEvents lists the
 * callbacks the control invokes with reply data and completion notices. _DSKIcmpEvents_Event
 * re-exposes those callbacks as .NET events, each typed by one of the delegates, and SKIcmp joins
 * the dispatch interface with those events so one object serves both calls and subscriptions. No
 * type here keeps managed state; calls and events bind by Guid and DispId, and use_ip_version
 * supplies integer values a caller can pass in.
 */
namespace SKICMPLib {
    using System;
    using System.Runtime.InteropServices;
    using System.Diagnostics.CodeAnalysis;
    
    
    /// <summary>
    /// Late-bound dispatch interface of the control. The Guid must match the control's type library
    /// exactly or the cast from the COM object fails. TypeLibType sets the dispatchable and hidden
    /// flags, so tools list this interface under the control's coclass rather than on its own.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6B8EFCBD-4054-4CE4-ABFB-0C1F6E3CE6B0")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public interface _DSKIcmp {
        /// <summary>
        /// The option properties. Each is read and written through IDispatch by its DispId, like the
        /// methods below; all are 16-bit but optInterval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        System.Int16 optCheckIfExists {
            // Reading the property makes the runtime call IDispatch::Invoke with
            // DISPATCH_PROPERTYGET on DispId 1. The returned value is converted to Int16 by the
            // marshaler, and nothing on the managed side checks or remaps it.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            // Assigning the property becomes DISPATCH_PROPERTYPUT on DispId 1. C# needs an
            // explicit cast from int, and in an unchecked context (short)40000 arrives as -25536,
            // so an out-of-range value is not rejected here but silently wraps.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 2. On this side the value can be anything from -32768 to 32767. Which values the
        /// control accepts, or treats as on and off, is decided inside the control and not by this
        /// declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        System.Int16 optResolve {
            // Like every getter here, this one has no managed body; the runtime supplies the call,
            // so a breakpoint cannot be set on it.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 3. Because the type is Int16, no value above 32767 can be expressed through this
        /// property. The unit the control applies to the number is not stated in these signatures.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        System.Int16 optTimeout {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 4. It is read and written the same way as the other 16-bit options, with no
        /// conversion beyond the Int16 marshaling.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        System.Int16 optTimestamp {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 5. The ping and traceroute reply events and the GetReply methods also carry a TTL
        /// value (nTTL or pvarTTL). In these signatures that is a separate value from this setting.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        System.Int16 optTTL {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 6. Setting it sends only the 16-bit number; any packing into protocol fields
        /// happens in the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        System.Int16 optTOS {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 7. This is a different property from optTraceroutePacketCount at DispId 32, so
        /// setting one does not change the other through this interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        System.Int16 optCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 8. The nDataSize values in the reply events are also Int16, so the same -32768 to
        /// 32767 range applies on both the setting and the reported side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        System.Int16 optSize {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 9. This is a 16-bit number rather than a bool, so a caller passes 0 or a nonzero
        /// value. What the control does with values other than 0 and 1 is up to the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        System.Int16 optDoNotFragment {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 10. Like optDoNotFragment, this is an Int16 flag-style option, and the cast from
        /// int is needed in C#.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        System.Int16 optRecordRoute {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 11. Related members carry their own DispIds: optTraceRouteMaxHopsNumber is 22,
        /// optTraceroutePacketCount is 32 and TraceRouteReset is 25. Each is bound separately.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        System.Int16 optTraceRoute {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 12 closes the run of properties numbered 1 to 12. DispIds 13 to 21 belong to
        /// methods, which is why the next property jumps to 22.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        System.Int16 optNotify {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 22, placed between ImportDestinationAddressList (21) and ResetICMPSettings (23).
        /// The traceroute reply events report nHop as Int16, the same width as this option.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        System.Int16 optTraceRouteMaxHopsNumber {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 26. Being int, this option accepts values up to 2147483647 without a cast. A
        /// value such as 100000 fits here but would wrap to -31072 if cast to short for any of the
        /// other options.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        int optInterval {
            // The getter returns a 32-bit value, so assigning it to a short variable needs a cast
            // and can truncate.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            // The setter takes a plain int, so no narrowing happens on the managed side for this
            // option.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 29, placed between TracerouteGetReply (28) and ICMPSendEchoRequest2 (30). It is
        /// an Int16 option like most others.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        System.Int16 optAutoSave {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 32. The traceroute reply events report nPacket as Int16, matching this option's
        /// width.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        System.Int16 optTraceroutePacketCount {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// DispId 33. The use_ip_version members have an int underlying type, so assigning one here
        /// needs (short)use_ip_version.use_ip_version_prefer_ipv6. That cast yields -1, and all
        /// four values (-1 to 2) fit in Int16 unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        System.Int16 optUseIpProtocolVersion {
            // The read-back value is a raw Int16. Casting it to use_ip_version yields an unnamed
            // enum value if the control returns a number outside -1 to 2.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            get;
            // No check on the managed side limits the written value to the four enum numbers; any
            // Int16 is passed through.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
            set;
        }
        
        /// <summary>
        /// Every member uses PreserveSig with the runtime as implementer, so the runtime dispatches
        /// calls through IDispatch using the DispId on each member. The managed names here do not
        /// take part in binding. Changing a DispId retargets the call to a different member of the
        /// control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        System.Int16 CountDestinationAddressEntries();
        
        /// <summary>
        /// DispId 14. The address crosses as a BSTR, and a null string is passed as a null BSTR.
        /// The int result is the control's own code, and the runtime does not turn it into an
        /// exception, so the caller has to test it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int AddDestinationAddressEntry([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrDestinationAddress);
        
        /// <summary>
        /// DispId 15. With a void return, this call gives the caller no result code, so the outcome
        /// of the delete cannot be read from the call itself.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void DeleteDestinationAddressEntry([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrDestinationAddress);
        
        /// <summary>
        /// The index is a 16-bit value, so it is limited to the Int16 range, the same type that
        /// CountDestinationAddressEntries returns. The address is returned through the ref BSTR,
        /// and the int return is a result code rather than the address.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int GetDestinationAddressByIndex(System.Int16 nIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pbstrDestinationAddress);
        
        /// <summary>
        /// Starts a walk over the active entries. The index written to pnIndex is what
        /// GetNextActiveDestinationAddress takes as nPrevIndex to continue the walk.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int GetAnyActiveDestinationAddress([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pbstrDestinationAddress, ref System.Int16 pnIndex);
        
        /// <summary>
        /// Feed in the index returned by the previous call. The int result is the only shown signal
        /// for whether another entry was found.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int GetNextActiveDestinationAddress(System.Int16 nPrevIndex, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pbstrDestinationAddress, ref System.Int16 pnIndex);
        
        /// <summary>
        /// DispId 19. The BSTR form of the send call; ICMPSendEchoRequest2 at DispId 30 takes the
        /// address as a VARIANT. The int result is a code to be checked by the caller, as with the
        /// other int-returning methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int ICMPSendEchoRequest([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrDestinationAddress);
        
        /// <summary>
        /// DispId 20. It takes no arguments and returns nothing, so the call reports no success or
        /// failure through its signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ICMPReset();
        
        /// <summary>
        /// nOverWrite is passed as a 16-bit flag instead of a bool. Its exact meaning is defined by
        /// the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int ImportDestinationAddressList([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bstrMachineName, System.Int16 nOverWrite);
        
        /// <summary>
        /// DispId 23. A void, argument-free call like ICMPReset. Its DispId follows
        /// optTraceRouteMaxHopsNumber (22), which is a property and not a method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ResetICMPSettings();
        
        /// <summary>
        /// DispId 24. It is the first of two consecutive reset calls (24 and 25); neither returns a
        /// code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void PingReset();
        
        /// <summary>
        /// DispId 25. Same shape as PingReset, and bound to a different DispId, so swapping the two
        /// numbers would swap which reset runs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void TraceRouteReset();
        
        /// <summary>
        /// All outputs are VARIANTs passed by reference, so each comes back as a boxed object whose
        /// runtime type is set by the control. Check the type before casting it. The return value
        /// is the control's own result code, because PreserveSig stops failures from being turned
        /// into exceptions.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int PingGetReply([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarRemoteAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarResolvedReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarDataSize, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarRoundTripTime, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarCountHopsInfo);
        
        /// <summary>
        /// Same pattern as PingGetReply, but instead of the hop-count info it reports the hop and
        /// packet numbers of the traceroute step.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int TracerouteGetReply([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarRemoteAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarResolvedReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarDataSize, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarRoundTripTime, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarHop, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object pvarPacket);
        
        /// <summary>
        /// Variant form of ICMPSendEchoRequest. The address is marshaled as a VARIANT, so the
        /// control decides which value types it accepts.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        int ICMPSendEchoRequest2([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varDestinationAddress);
        
        /// <summary>
        /// Returns a 16-bit status rather than an HRESULT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        System.Int16 Shutdown();
        
        /// <summary>
        ///This method displays the About Box
        ///</summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AboutBox();
    }
    
    /// <summary>
    /// Outgoing event interface, which the control calls into. The DispIds 1 to 8 are what the
    /// control fires, so they must stay exactly as declared for events to reach the right handler.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("342F2184-5A25-4DD7-884D-5C9A1EDE2C1B")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DSKIcmpEvents {
        
        /// <summary>
        /// nStatus is a 16-bit code here, while the ping and traceroute events use a 32-bit
        /// lStatus.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void IcmpReplyReceived([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strMessage, System.Int16 nStatus);
        
        /// <summary>
        /// DispId 2. It carries no arguments, so a handler learns only that the control fired it
        /// and nothing about the result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void IcmpCompleted();
        
        /// <summary>
        /// DispId 3. The widths are mixed: lStatus and lRoundTripTime are 32-bit, while nDataSize
        /// and nTTL are 16-bit. strCountHopsInfo arrives as a string, whereas PingGetReply returns
        /// the matching pvarCountHopsInfo as a VARIANT.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void PingReplyReceived([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCountHopsInfo);
        
        /// <summary>
        /// DispId 4. The first seven parameters match PingReplyReceived in type and order. It then
        /// ends with nHop and nPacket as Int16 instead of the hop-count string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void TracerouteReplyReceived([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, System.Int16 nHop, System.Int16 nPacket);
        
        /// <summary>
        /// DispId 5. An argument-free notice, distinct from IcmpCompleted (2) and
        /// TracerouteCompleted (6) only by its DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void PingCompleted();
        
        /// <summary>
        /// DispId 6. Like the other completion callbacks it has no parameters, so any summary must
        /// come from the earlier reply events or the GetReply methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void TracerouteCompleted();
        
        /// <summary>
        /// The "2" events carry the addresses and hop info as VARIANTs instead of BSTRs. Handlers
        /// receive boxed objects whose type is set by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void PingReplyReceived2([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varCountHopsInfo);
        
        /// <summary>
        /// DispId 8. Only the three address parameters are VARIANTs. Status, size, round-trip time,
        /// TTL, hop and packet keep fixed integer types, so only the addresses need a runtime type
        /// check in a handler.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void TracerouteReplyReceived2([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, System.Int16 nHop, System.Int16 nPacket);
    }
    
    /// <summary>
    /// The coclass interface: it carries the dispatch interface's Guid, so a cast of the control to
    /// SKIcmp reaches _DSKIcmp, and CoClass lets "new SKIcmp()" create SKIcmpClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("6B8EFCBD-4054-4CE4-ABFB-0C1F6E3CE6B0")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SKIcmpClass))]
    public interface SKIcmp : _DSKIcmp, _DSKIcmpEvents_Event {
    }
    
    /// <summary>
    /// .NET events of _DSKIcmpEvents. ComEventInterface names the provider that the runtime
    /// creates to turn each add and remove into an Advise or Unadvise on the control.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_DSKIcmpEvents), typeof(_DSKIcmpEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ComVisible(false)]
    public interface _DSKIcmpEvents_Event {
        
        /// <summary>
        /// Paired with _DSKIcmpEvents.IcmpReplyReceived (DispId 1) through a delegate with the same
        /// three parameters. Subscribing with += goes through the event provider named on this
        /// interface.
        /// </summary>
        event _DSKIcmpEvents_IcmpReplyReceivedEventHandler IcmpReplyReceived;
        
        /// <summary>
        /// Paired with the argument-free IcmpCompleted callback at DispId 2.
        /// </summary>
        event _DSKIcmpEvents_IcmpCompletedEventHandler IcmpCompleted;
        
        /// <summary>
        /// Paired with the DispId 3 callback. Its delegate has the same eight parameters, including
        /// the BSTR hop-count string.
        /// </summary>
        event _DSKIcmpEvents_PingReplyReceivedEventHandler PingReplyReceived;
        
        /// <summary>
        /// Paired with the DispId 4 callback. Its delegate ends with nHop and nPacket in that
        /// order.
        /// </summary>
        event _DSKIcmpEvents_TracerouteReplyReceivedEventHandler TracerouteReplyReceived;
        
        /// <summary>
        /// Paired with the argument-free PingCompleted callback at DispId 5.
        /// </summary>
        event _DSKIcmpEvents_PingCompletedEventHandler PingCompleted;
        
        /// <summary>
        /// Paired with the argument-free TracerouteCompleted callback at DispId 6.
        /// </summary>
        event _DSKIcmpEvents_TracerouteCompletedEventHandler TracerouteCompleted;
        
        /// <summary>
        /// Paired with the DispId 7 callback. Its handler receives the addresses and hop info as
        /// boxed objects rather than strings.
        /// </summary>
        event _DSKIcmpEvents_PingReplyReceived2EventHandler PingReplyReceived2;
        
        /// <summary>
        /// Paired with the DispId 8 callback. Its handler receives the three addresses as boxed
        /// objects, and the numeric values stay typed.
        /// </summary>
        event _DSKIcmpEvents_TracerouteReplyReceived2EventHandler TracerouteReplyReceived2;
    }
    
    /// <summary>
    /// There is one delegate per event, and each has the same parameters in the same order as the
    /// matching event member. A mismatch in type or order makes the arguments from the control
    /// arrive in the wrong slots or fail to convert.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_IcmpReplyReceivedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strMessage, System.Int16 nStatus);
    
    /// <summary>
    /// An empty parameter list matching IcmpCompleted. ComVisible(false) keeps this delegate out of
    /// what the assembly exposes to COM, which only needs the dispatch and event interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_IcmpCompletedEventHandler();

    /// <summary>
    /// The eight parameters match PingReplyReceived exactly, including the BSTR marshaling on the
    /// four string parameters. Adding or reordering one breaks the match with the callback.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_PingReplyReceivedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCountHopsInfo);
    
    /// <summary>
    /// Nine parameters matching TracerouteReplyReceived. Here nHop and nPacket come last, after
    /// nTTL.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_TracerouteReplyReceivedEventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string strResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, System.Int16 nHop, System.Int16 nPacket);

    /// <summary>
    /// Argument-free, matching PingCompleted.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_PingCompletedEventHandler();

    /// <summary>
    /// Argument-free, matching TracerouteCompleted.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_TracerouteCompletedEventHandler();

    /// <summary>
    /// Matches PingReplyReceived2. The VARIANT parameters use UnmanagedType.Struct, so they arrive
    /// as object and must be type-checked before casting.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_PingReplyReceived2EventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varCountHopsInfo);
    
    /// <summary>
    /// Matches TracerouteReplyReceived2. The three address objects are VARIANTs and the remaining
    /// six parameters are fixed integer types.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSKIcmpEvents_TracerouteReplyReceived2EventHandler([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varRemoteAddress, int lStatus, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varReplyingAddress, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Struct)] object varResolvedReplyingAddress, System.Int16 nDataSize, int lRoundTripTime, System.Int16 nTTL, System.Int16 nHop, System.Int16 nPacket);
    
    /// <summary>
    /// These values are passed through to the control as plain integers. The prefer options are -1
    /// and 0, and the force options are 1 and 2, so reordering or renumbering the members changes
    /// what the control receives.
    /// </summary>
    public enum use_ip_version {
        
        /// <summary>
        /// The only negative member. As an int it is -1, and cast to short it is still -1.
        /// </summary>
        use_ip_version_prefer_ipv6 = -1,
        
        /// <summary>
        /// The value 0, which is also the default of a use_ip_version variable that was never
        /// assigned.
        /// </summary>
        use_ip_version_prefer_ipv4 = 0,
        
        /// <summary>
        /// The value 1, between the two prefer options and force_ipv4.
        /// </summary>
        use_ip_version_force_ipv6 = 1,
        
        /// <summary>
        /// The value 2, the highest member. Any number above it has no named member in this enum.
        /// </summary>
        use_ip_version_force_ipv4 = 2,
    }
}
