/*
 * Hosts a COM ActiveX control on a Windows Forms form. Property reads and writes and method calls
 * go straight through to the COM interface held in ocx, and the control's COM events come back out
 * as .NET events. AxHost drives the lifecycle: AttachInterfaces fetches the interface, CreateSink
 * hooks an event sink to the control's connection point, and DetachSink unhooks it. Every property
 * and method first checks ocx and throws InvalidActiveXStateException when it is null, so none can
 * be used before the control exists. The five classes after the wrapper are plain argument records
 * for the events.
 */
namespace AxSKICMPLib
{
	using System.Runtime.InteropServices;

	using System;

	using System.Windows.Forms;

	using System.ComponentModel;


	using System.ComponentModel.Design;

	using System.ComponentModel.Design.Serialization;


	using System.Drawing.Design;

	using System.Runtime.CompilerServices;



	/// <summary>
	/// DefaultEvent makes IcmpReplyReceived the event the Windows Forms designer wires up on a
	/// double-click. ClsidAttribute carries the same CLSID that the constructor passes to AxHost,
	/// so the two strings must be changed together.
	/// </summary>
	[DefaultEvent("IcmpReplyReceived")]
	[DesignTimeVisible(true)]
	[ClsidAttribute("{3a86f1f2-4921-4c75-af2c-a1aa241e12ba}")]
	public class AxSKIcmp : AxHost
	{
		/// <summary>
		/// COM interface of the hosted control. It stays null until AttachInterfaces succeeds, and
		/// every wrapper member tests it before use.
		/// </summary>
		private SKICMPLib._DSKIcmp ocx;

		/// <summary>
		/// Sink object built in CreateSink with a reference back to this wrapper. The connection
		/// made there delivers the control's events to it.
		/// </summary>
		private AxSKIcmpEventMulticaster eventMulticaster;

		/// <summary>
		/// Handle for the connection-point link made in CreateSink, which DetachSink disconnects.
		/// It stays null if CreateSink failed before assigning it.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// Each private delegate field here holds the combined handlers of one public event below.
		/// Null means no subscribers, which the RaiseOn methods check before invoking.
		/// </summary>
		private _DSKIcmpEvents_IcmpReplyReceivedEventHandler onIcmpReplyReceivedEvent;

		private EventHandler onIcmpCompletedEvent;

		private _DSKIcmpEvents_PingReplyReceivedEventHandler onPingReplyReceivedEvent;

		private _DSKIcmpEvents_TracerouteReplyReceivedEventHandler onTracerouteReplyReceivedEvent;

		private EventHandler onPingCompletedEvent;

		private EventHandler onTracerouteCompletedEvent;

		/// <summary>
		/// The two fields ending in 2 back the events whose argument classes carry address values
		/// as object rather than string.
		/// </summary>
		private _DSKIcmpEvents_PingReplyReceived2EventHandler onPingReplyReceived2Event;

		private _DSKIcmpEvents_TracerouteReplyReceived2EventHandler onTracerouteReplyReceived2Event;



		/// <summary>
		/// Passes the control's CLSID string to AxHost, which uses it to create the COM object
		/// behind this wrapper.
		/// </summary>
		public AxSKIcmp() 
			: base("3a86f1f2-4921-4c75-af2c-a1aa241e12ba")
		{
			// The delegate lets design-time tools open the about box. Because AboutBox throws
			// while ocx is null, this works only once the control is attached.
			SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
		}


		/// <summary>
		/// Hidden keeps the designer from writing this value into generated code. DispId(1) ties
		/// the property to the control's dispatch member with that ID; the same pattern repeats for
		/// every option below.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
		public virtual short optCheckIfExists
		{
			get
			{
				// Without this check, a call before AttachInterfaces, or after it failed, would
				// hit a null reference. The exception instead names the property and whether it
				// was a get or a set.
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optCheckIfExists", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optCheckIfExists;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optCheckIfExists", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optCheckIfExists = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(2)]
		public virtual short optResolve
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optResolve", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optResolve;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optResolve", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optResolve = value;
			}
		}

		/// <summary>
		/// The value is a short, so it must lie in -32768 to 32767. A cast such as (short)40000
		/// wraps to -25536 before the control ever sees it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(3)]
		public virtual short optTimeout
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTimeout", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTimeout;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTimeout", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTimeout = value;
			}
		}

		[DispId(4)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optTimestamp
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTimestamp", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTimestamp;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTimestamp", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTimestamp = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(5)]
		public virtual short optTTL
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTTL", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTTL;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTTL", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTTL = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(6)]
		public virtual short optTOS
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTOS", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTOS;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTOS", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTOS = value;
			}
		}

		[DispId(7)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optCount
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optCount", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optCount;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optCount", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optCount = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(8)]
		public virtual short optSize
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optSize", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optSize;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optSize", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optSize = value;
			}
		}

		/// <summary>
		/// Like every option here, the value goes to the control unchanged; the wrapper itself
		/// performs no range check.
		/// </summary>
		[DispId(9)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optDoNotFragment
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optDoNotFragment", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optDoNotFragment;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optDoNotFragment", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optDoNotFragment = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(10)]
		public virtual short optRecordRoute
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optRecordRoute", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optRecordRoute;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optRecordRoute", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optRecordRoute = value;
			}
		}

		[DispId(11)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optTraceRoute
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceRoute", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTraceRoute;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceRoute", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTraceRoute = value;
			}
		}

		[DispId(12)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optNotify
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optNotify", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optNotify;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optNotify", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optNotify = value;
			}
		}

		/// <summary>
		/// The dispatch IDs are not contiguous: this property uses 22 and the next ones use 26, 29,
		/// 32 and 33. Each must keep the number the control assigns, or the call reaches the wrong
		/// member.
		/// </summary>
		[DispId(22)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optTraceRouteMaxHopsNumber
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceRouteMaxHopsNumber", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTraceRouteMaxHopsNumber;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceRouteMaxHopsNumber", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTraceRouteMaxHopsNumber = value;
			}
		}

		/// <summary>
		/// This is the only int property; every other option is a short, so values above 32767 fit
		/// only here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(26)]
		public virtual int optInterval
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optInterval", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optInterval;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optInterval", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optInterval = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(29)]
		public virtual short optAutoSave
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optAutoSave", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optAutoSave;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optAutoSave", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optAutoSave = value;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(32)]
		public virtual short optTraceroutePacketCount
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceroutePacketCount", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optTraceroutePacketCount;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optTraceroutePacketCount", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optTraceroutePacketCount = value;
			}
		}

		[DispId(33)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual short optUseIpProtocolVersion
		{
			get
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optUseIpProtocolVersion", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.optUseIpProtocolVersion;
			}
			set
			{
				if (ocx == null)
				{
					throw new AxHost.InvalidActiveXStateException("optUseIpProtocolVersion", AxHost.ActiveXInvokeKind.PropertySet);
				}
				ocx.optUseIpProtocolVersion = value;
			}
		}

		/// <summary>
		/// Synchronized on an instance accessor locks the whole wrapper object. One add or remove
		/// runs at a time, so the read, combine and write of a field is never interleaved with
		/// another.
		/// </summary>
		public event _DSKIcmpEvents_IcmpReplyReceivedEventHandler IcmpReplyReceived
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				// Delegate.Combine with a null field simply returns value, so the first subscriber
				// needs no special case. The cast is needed because Combine returns Delegate.
				onIcmpReplyReceivedEvent = (_DSKIcmpEvents_IcmpReplyReceivedEventHandler)System.Delegate.Combine(onIcmpReplyReceivedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				// Delegate.Remove drops the last matching occurrence of value. Removing the final
				// handler leaves the field null, and removing one never added leaves it unchanged.
				onIcmpReplyReceivedEvent = (_DSKIcmpEvents_IcmpReplyReceivedEventHandler)System.Delegate.Remove(onIcmpReplyReceivedEvent, value);
			}
		}

		/// <summary>
		/// IcmpCompleted and the other two Completed events carry no data, so they use plain
		/// EventHandler and EventArgs.
		/// </summary>
		public event EventHandler IcmpCompleted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onIcmpCompletedEvent = (EventHandler)System.Delegate.Combine(onIcmpCompletedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onIcmpCompletedEvent = (EventHandler)System.Delegate.Remove(onIcmpCompletedEvent, value);
			}
		}

		public event _DSKIcmpEvents_PingReplyReceivedEventHandler PingReplyReceived
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onPingReplyReceivedEvent = (_DSKIcmpEvents_PingReplyReceivedEventHandler)System.Delegate.Combine(onPingReplyReceivedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onPingReplyReceivedEvent = (_DSKIcmpEvents_PingReplyReceivedEventHandler)System.Delegate.Remove(onPingReplyReceivedEvent, value);
			}
		}

		public event _DSKIcmpEvents_TracerouteReplyReceivedEventHandler TracerouteReplyReceived
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onTracerouteReplyReceivedEvent = (_DSKIcmpEvents_TracerouteReplyReceivedEventHandler)System.Delegate.Combine(onTracerouteReplyReceivedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onTracerouteReplyReceivedEvent = (_DSKIcmpEvents_TracerouteReplyReceivedEventHandler)System.Delegate.Remove(onTracerouteReplyReceivedEvent, value);
			}
		}

		public event EventHandler PingCompleted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onPingCompletedEvent = (EventHandler)System.Delegate.Combine(onPingCompletedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onPingCompletedEvent = (EventHandler)System.Delegate.Remove(onPingCompletedEvent, value);
			}
		}

		public event EventHandler TracerouteCompleted
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onTracerouteCompletedEvent = (EventHandler)System.Delegate.Combine(onTracerouteCompletedEvent, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onTracerouteCompletedEvent = (EventHandler)System.Delegate.Remove(onTracerouteCompletedEvent, value);
			}
		}

		/// <summary>
		/// The events ending in 2 pair with the argument classes whose address members are object
		/// instead of string.
		/// </summary>
		public event _DSKIcmpEvents_PingReplyReceived2EventHandler PingReplyReceived2
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onPingReplyReceived2Event = (_DSKIcmpEvents_PingReplyReceived2EventHandler)System.Delegate.Combine(onPingReplyReceived2Event, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onPingReplyReceived2Event = (_DSKIcmpEvents_PingReplyReceived2EventHandler)System.Delegate.Remove(onPingReplyReceived2Event, value);
			}
		}

		public event _DSKIcmpEvents_TracerouteReplyReceived2EventHandler TracerouteReplyReceived2
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				onTracerouteReplyReceived2Event = (_DSKIcmpEvents_TracerouteReplyReceived2EventHandler)System.Delegate.Combine(onTracerouteReplyReceived2Event, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				onTracerouteReplyReceived2Event = (_DSKIcmpEvents_TracerouteReplyReceived2EventHandler)System.Delegate.Remove(onTracerouteReplyReceived2Event, value);
			}
		}



		/// <summary>
		/// The short count comes straight from the control; nothing is cached on this side.
		/// </summary>
		public virtual short CountDestinationAddressEntries()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("CountDestinationAddressEntries", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CountDestinationAddressEntries();
		}

		/// <summary>
		/// The int result is returned unchanged from the control; the wrapper gives it no meaning
		/// of its own.
		/// </summary>
		public virtual int AddDestinationAddressEntry(string bstrDestinationAddress)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AddDestinationAddressEntry", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AddDestinationAddressEntry(bstrDestinationAddress);
		}

		public virtual void DeleteDestinationAddressEntry(string bstrDestinationAddress)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("DeleteDestinationAddressEntry", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.DeleteDestinationAddressEntry(bstrDestinationAddress);
		}

		/// <summary>
		/// ref lets the control write the address back into the caller's string variable. The int
		/// return value is separate from that output.
		/// </summary>
		public virtual int GetDestinationAddressByIndex(short nIndex, ref string pbstrDestinationAddress)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetDestinationAddressByIndex", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetDestinationAddressByIndex(nIndex, ref pbstrDestinationAddress);
		}

		/// <summary>
		/// Both arguments are ref, so the control can hand back an address and its index in one
		/// call, apart from the int result.
		/// </summary>
		public virtual int GetAnyActiveDestinationAddress(ref string pbstrDestinationAddress, ref short pnIndex)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetAnyActiveDestinationAddress", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetAnyActiveDestinationAddress(ref pbstrDestinationAddress, ref pnIndex);
		}

		/// <summary>
		/// nPrevIndex goes in by value, while the found address and index come back through the two
		/// ref parameters.
		/// </summary>
		public virtual int GetNextActiveDestinationAddress(short nPrevIndex, ref string pbstrDestinationAddress, ref short pnIndex)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("GetNextActiveDestinationAddress", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.GetNextActiveDestinationAddress(nPrevIndex, ref pbstrDestinationAddress, ref pnIndex);
		}

		/// <summary>
		/// Takes the target as a string; ICMPSendEchoRequest2 below accepts an object instead.
		/// </summary>
		public virtual int ICMPSendEchoRequest(string bstrDestinationAddress)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ICMPSendEchoRequest", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ICMPSendEchoRequest(bstrDestinationAddress);
		}

		/// <summary>
		/// ICMPReset, ResetICMPSettings, PingReset and TraceRouteReset each forward to a separate
		/// argumentless control method. Nothing held by this wrapper is cleared by them.
		/// </summary>
		public virtual void ICMPReset()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ICMPReset", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ICMPReset();
		}

		/// <summary>
		/// nOverWrite is a short passed to the control unchanged, as is the machine name.
		/// </summary>
		public virtual int ImportDestinationAddressList(string bstrMachineName, short nOverWrite)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ImportDestinationAddressList", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ImportDestinationAddressList(bstrMachineName, nOverWrite);
		}

		public virtual void ResetICMPSettings()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ResetICMPSettings", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ResetICMPSettings();
		}

		public virtual void PingReset()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("PingReset", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.PingReset();
		}

		public virtual void TraceRouteReset()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("TraceRouteReset", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.TraceRouteReset();
		}

		/// <summary>
		/// The eight ref object parameters receive the reply as COM variants, so callers must cast
		/// or convert each one. They are named like the fields of
		/// _DSKIcmpEvents_PingReplyReceivedEvent.
		/// </summary>
		public virtual int PingGetReply(ref object pvarRemoteAddress, ref object pvarStatus, ref object pvarReplyingAddress, ref object pvarResolvedReplyingAddress, ref object pvarDataSize, ref object pvarRoundTripTime, ref object pvarTTL, ref object pvarCountHopsInfo)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("PingGetReply", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.PingGetReply(ref pvarRemoteAddress, ref pvarStatus, ref pvarReplyingAddress, ref pvarResolvedReplyingAddress, ref pvarDataSize, ref pvarRoundTripTime, ref pvarTTL, ref pvarCountHopsInfo);
		}

		/// <summary>
		/// Same shape as PingGetReply, with hop and packet values in place of the hop-count info,
		/// matching the traceroute event record.
		/// </summary>
		public virtual int TracerouteGetReply(ref object pvarRemoteAddress, ref object pvarStatus, ref object pvarReplyingAddress, ref object pvarResolvedReplyingAddress, ref object pvarDataSize, ref object pvarRoundTripTime, ref object pvarTTL, ref object pvarHop, ref object pvarPacket)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("TracerouteGetReply", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.TracerouteGetReply(ref pvarRemoteAddress, ref pvarStatus, ref pvarReplyingAddress, ref pvarResolvedReplyingAddress, ref pvarDataSize, ref pvarRoundTripTime, ref pvarTTL, ref pvarHop, ref pvarPacket);
		}

		/// <summary>
		/// object lets the address travel as a COM variant; any checking of what it holds is left
		/// to the control.
		/// </summary>
		public virtual int ICMPSendEchoRequest2(object varDestinationAddress)
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ICMPSendEchoRequest2", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ICMPSendEchoRequest2(varDestinationAddress);
		}

		/// <summary>
		/// Returns the control's short result directly.
		/// </summary>
		public virtual short Shutdown()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("Shutdown", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Shutdown();
		}

		/// <summary>
		/// Registered in the constructor as the about-box delegate; like the other members, it
		/// throws if no control is attached.
		/// </summary>
		public virtual void AboutBox()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.AboutBox();
		}


		/// <summary>
		/// Relies on ocx having been set by AttachInterfaces. The cookie advises the multicaster on
		/// the control's connection point for the _DSKIcmpEvents interface. Any exception,
		/// including one from a null ocx, is caught and dropped, leaving no connection and cookie
		/// possibly null.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				eventMulticaster = new AxSKIcmpEventMulticaster(this);
				cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SKICMPLib._DSKIcmpEvents));
			}
			catch (Exception )
			{
			}
		}


		/// <summary>
		/// Ends the connection made in CreateSink so the control stops calling the multicaster. If
		/// cookie is null, the resulting NullReferenceException is caught along with any other
		/// failure.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				cookie.Disconnect();
			}
			catch (Exception )
			{
			}
		}


		/// <summary>
		/// GetOcx returns the underlying COM object, which is cast here to the control's dispatch
		/// interface. If that throws, ocx stays null and every wrapper member then throws
		/// InvalidActiveXStateException.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				ocx = (SKICMPLib._DSKIcmp)GetOcx();
			}
			catch (Exception )
			{
			}
		}



		/// <summary>
		/// Internal, so only code in this assembly can raise the event. A multicast delegate runs
		/// its handlers in the order they were added; with no subscribers, nothing happens.
		/// </summary>
		internal void RaiseOnIcmpReplyReceived(object sender, _DSKIcmpEvents_IcmpReplyReceivedEvent e)
		{
			if (onIcmpReplyReceivedEvent != null)
			{
				onIcmpReplyReceivedEvent(sender, e);
			}
		}

		/// <summary>
		/// sender is passed through unchanged, so handlers see whatever object the caller supplied,
		/// not necessarily this wrapper.
		/// </summary>
		internal void RaiseOnIcmpCompleted(object sender, EventArgs e)
		{
			if (onIcmpCompletedEvent != null)
			{
				onIcmpCompletedEvent(sender, e);
			}
		}

		internal void RaiseOnPingReplyReceived(object sender, _DSKIcmpEvents_PingReplyReceivedEvent e)
		{
			if (onPingReplyReceivedEvent != null)
			{
				onPingReplyReceivedEvent(sender, e);
			}
		}

		internal void RaiseOnTracerouteReplyReceived(object sender, _DSKIcmpEvents_TracerouteReplyReceivedEvent e)
		{
			if (onTracerouteReplyReceivedEvent != null)
			{
				onTracerouteReplyReceivedEvent(sender, e);
			}
		}

		internal void RaiseOnPingCompleted(object sender, EventArgs e)
		{
			if (onPingCompletedEvent != null)
			{
				onPingCompletedEvent(sender, e);
			}
		}

		internal void RaiseOnTracerouteCompleted(object sender, EventArgs e)
		{
			if (onTracerouteCompletedEvent != null)
			{
				onTracerouteCompletedEvent(sender, e);
			}
		}

		internal void RaiseOnPingReplyReceived2(object sender, _DSKIcmpEvents_PingReplyReceived2Event e)
		{
			if (onPingReplyReceived2Event != null)
			{
				onPingReplyReceived2Event(sender, e);
			}
		}

		internal void RaiseOnTracerouteReplyReceived2(object sender, _DSKIcmpEvents_TracerouteReplyReceived2Event e)
		{
			if (onTracerouteReplyReceived2Event != null)
			{
				onTracerouteReplyReceived2Event(sender, e);
			}
		}

	}

	/// <summary>
	/// Holds the arguments of IcmpReplyReceived as public fields; the constructor copies each
	/// argument into the field of the same name and does nothing else.
	/// </summary>
	public class _DSKIcmpEvents_IcmpReplyReceivedEvent
	{
		public string strRemoteAddress;

		public string strMessage;

		public short nStatus;



		public _DSKIcmpEvents_IcmpReplyReceivedEvent(string strRemoteAddress, string strMessage, short nStatus)
		{
			this.strRemoteAddress = strRemoteAddress;
			this.strMessage = strMessage;
			this.nStatus = nStatus;
		}
	}

	/// <summary>
	/// Ping reply record: addresses and hop info as strings, status and round-trip time as int,
	/// data size and TTL as short.
	/// </summary>
	public class _DSKIcmpEvents_PingReplyReceivedEvent
	{
		public string strRemoteAddress;

		public int lStatus;

		public string strReplyingAddress;

		public string strResolvedReplyingAddress;

		public short nDataSize;

		public int lRoundTripTime;

		public short nTTL;

		public string strCountHopsInfo;



		public _DSKIcmpEvents_PingReplyReceivedEvent(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, string strCountHopsInfo)
		{
			this.strRemoteAddress = strRemoteAddress;
			this.lStatus = lStatus;
			this.strReplyingAddress = strReplyingAddress;
			this.strResolvedReplyingAddress = strResolvedReplyingAddress;
			this.nDataSize = nDataSize;
			this.lRoundTripTime = lRoundTripTime;
			this.nTTL = nTTL;
			this.strCountHopsInfo = strCountHopsInfo;
		}
	}

	/// <summary>
	/// Traceroute counterpart of the ping record, with strCountHopsInfo replaced by the short nHop
	/// and nPacket.
	/// </summary>
	public class _DSKIcmpEvents_TracerouteReplyReceivedEvent
	{
		public string strRemoteAddress;

		public int lStatus;

		public string strReplyingAddress;

		public string strResolvedReplyingAddress;

		public short nDataSize;

		public int lRoundTripTime;

		public short nTTL;

		public short nHop;

		public short nPacket;



		public _DSKIcmpEvents_TracerouteReplyReceivedEvent(string strRemoteAddress, int lStatus, string strReplyingAddress, string strResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket)
		{
			this.strRemoteAddress = strRemoteAddress;
			this.lStatus = lStatus;
			this.strReplyingAddress = strReplyingAddress;
			this.strResolvedReplyingAddress = strResolvedReplyingAddress;
			this.nDataSize = nDataSize;
			this.lRoundTripTime = lRoundTripTime;
			this.nTTL = nTTL;
			this.nHop = nHop;
			this.nPacket = nPacket;
		}
	}

	/// <summary>
	/// Same layout as _DSKIcmpEvents_PingReplyReceivedEvent, except that the three address fields
	/// and varCountHopsInfo are object. They hold whatever the control sent and need a cast before
	/// use.
	/// </summary>
	public class _DSKIcmpEvents_PingReplyReceived2Event
	{
		public object varRemoteAddress;

		public int lStatus;

		public object varReplyingAddress;

		public object varResolvedReplyingAddress;

		public short nDataSize;

		public int lRoundTripTime;

		public short nTTL;

		public object varCountHopsInfo;



		public _DSKIcmpEvents_PingReplyReceived2Event(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, object varCountHopsInfo)
		{
			this.varRemoteAddress = varRemoteAddress;
			this.lStatus = lStatus;
			this.varReplyingAddress = varReplyingAddress;
			this.varResolvedReplyingAddress = varResolvedReplyingAddress;
			this.nDataSize = nDataSize;
			this.lRoundTripTime = lRoundTripTime;
			this.nTTL = nTTL;
			this.varCountHopsInfo = varCountHopsInfo;
		}
	}

	/// <summary>
	/// Object-typed form of the traceroute record; the numeric fields keep the same types as in
	/// _DSKIcmpEvents_TracerouteReplyReceivedEvent.
	/// </summary>
	public class _DSKIcmpEvents_TracerouteReplyReceived2Event
	{
		public object varRemoteAddress;

		public int lStatus;

		public object varReplyingAddress;

		public object varResolvedReplyingAddress;

		public short nDataSize;

		public int lRoundTripTime;

		public short nTTL;

		public short nHop;

		public short nPacket;



		/// <summary>
		/// Fields are public and not readonly. A handler can change them, and later handlers
		/// invoked with the same instance see the change.
		/// </summary>
		public _DSKIcmpEvents_TracerouteReplyReceived2Event(object varRemoteAddress, int lStatus, object varReplyingAddress, object varResolvedReplyingAddress, short nDataSize, int lRoundTripTime, short nTTL, short nHop, short nPacket)
		{
			this.varRemoteAddress = varRemoteAddress;
			this.lStatus = lStatus;
			this.varReplyingAddress = varReplyingAddress;
			this.varResolvedReplyingAddress = varResolvedReplyingAddress;
			this.nDataSize = nDataSize;
			this.lRoundTripTime = lRoundTripTime;
			this.nTTL = nTTL;
			this.nHop = nHop;
			this.nPacket = nPacket;
		}
	}
}
