// Replacement for the native ICMP control (CLSID 3A86F1F2-4921-4C75-AF2C-A1AA241E12BA), which is
// not part of the project and can't be had. It implements the control's dispatch interface and its
// _DSKIcmpEvents connection point, and sends real ICMP echo requests (EchoSocket.cs): a ping or a
// trace runs on a worker thread, and its events fire on that thread.
namespace Stubs
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Net;
	using System.Net.Sockets;
	using System.Runtime.InteropServices;
	using System.Runtime.InteropServices.ComTypes;
	using System.Threading;
	using System.Windows.Forms;
	using SKICMPLib;

	[Guid("3A86F1F2-4921-4C75-AF2C-A1AA241E12BA")]
	public class IcmpControl : _DSKIcmp, IConnectionPointContainer, IConnectionPoint
	{
		private readonly object sync = new object();

		private readonly Dictionary<int, _DSKIcmpEvents> sinks = new Dictionary<int, _DSKIcmpEvents>();

		private int lastCookie;

		private readonly List<string> destinations = new List<string>();

		private readonly List<Run> runs = new List<Run>();

		/// <summary>
		/// The replies kept for PingGetReply and TracerouteGetReply while optNotify is 0.
		/// </summary>
		private readonly Queue<Reply> pingReplies = new Queue<Reply>(), traceReplies = new Queue<Reply>();

		public IcmpControl()
		{
			ResetICMPSettings();
		}

		public short optCheckIfExists { get; set; }
		public short optResolve { get; set; }
		public short optTimeout { get; set; }
		public short optTimestamp { get; set; }
		public short optTTL { get; set; }
		public short optTOS { get; set; }
		public short optCount { get; set; }
		public short optSize { get; set; }
		public short optDoNotFragment { get; set; }
		public short optRecordRoute { get; set; }
		public short optTraceRoute { get; set; }
		public short optNotify { get; set; }
		public short optTraceRouteMaxHopsNumber { get; set; }
		public int optInterval { get; set; }
		public short optAutoSave { get; set; }
		public short optTraceroutePacketCount { get; set; }
		public short optUseIpProtocolVersion { get; set; }

		public void ResetICMPSettings()
		{
			optCheckIfExists = 0;
			optResolve = 0;
			optTimeout = 1000;
			optTimestamp = 0;
			optTTL = 128;
			optTOS = 0;
			optCount = 4;
			optSize = 32;
			optDoNotFragment = 0;
			optRecordRoute = 0;
			optTraceRoute = 0;
			optNotify = 1;
			optTraceRouteMaxHopsNumber = 30;
			optInterval = 1000;
			optAutoSave = 0;
			optTraceroutePacketCount = 3;
			optUseIpProtocolVersion = (short)use_ip_version.use_ip_version_prefer_ipv4;
		}

		public short CountDestinationAddressEntries()
		{
			lock (sync)
			{
				return (short)destinations.Count;
			}
		}

		public int AddDestinationAddressEntry(string bstrDestinationAddress)
		{
			lock (sync)
			{
				if (string.IsNullOrEmpty(bstrDestinationAddress) || destinations.Contains(bstrDestinationAddress))
				{
					return 1;
				}
				destinations.Add(bstrDestinationAddress);
				return 0;
			}
		}

		public void DeleteDestinationAddressEntry(string bstrDestinationAddress)
		{
			lock (sync)
			{
				destinations.Remove(bstrDestinationAddress);
			}
		}

		public int GetDestinationAddressByIndex(short nIndex, ref string pbstrDestinationAddress)
		{
			lock (sync)
			{
				if (nIndex < 0 || nIndex >= destinations.Count)
				{
					return 1;
				}
				pbstrDestinationAddress = destinations[nIndex];
				return 0;
			}
		}

		public int GetAnyActiveDestinationAddress(ref string pbstrDestinationAddress, ref short pnIndex)
		{
			return GetNextActiveDestinationAddress(-1, ref pbstrDestinationAddress, ref pnIndex);
		}

		/// <summary>
		/// An entry is active while a run to it goes on.
		/// </summary>
		public int GetNextActiveDestinationAddress(short nPrevIndex, ref string pbstrDestinationAddress, ref short pnIndex)
		{
			lock (sync)
			{
				for (int i = nPrevIndex + 1; i < destinations.Count; i++)
				{
					if (runs.Any(run => run.Destination == destinations[i]))
					{
						pbstrDestinationAddress = destinations[i];
						pnIndex = (short)i;
						return 0;
					}
				}
				return 1;
			}
		}

		public int ImportDestinationAddressList(string bstrMachineName, short nOverWrite)
		{
			IPAddress[] addresses = Addresses(bstrMachineName);
			lock (sync)
			{
				if (nOverWrite != 0)
				{
					destinations.Clear();
				}
				return addresses.Count(address => AddDestinationAddressEntry(address.ToString()) == 0);
			}
		}

		/// <summary>
		/// Starts a ping run, or a trace when optTraceRoute is not 0, and lists the destination.
		/// One that can't be resolved in the IP version wanted gives 11018 (IP Bad Destination),
		/// and its run reports one reply with that status.
		/// </summary>
		public int ICMPSendEchoRequest(string bstrDestinationAddress)
		{
			IPAddress[] addresses = Addresses(bstrDestinationAddress);
			IPAddress v4 = addresses.FirstOrDefault(a => a.AddressFamily == AddressFamily.InterNetwork);
			IPAddress v6 = addresses.FirstOrDefault(a => a.AddressFamily == AddressFamily.InterNetworkV6);
			IPAddress address;
			switch ((use_ip_version)optUseIpProtocolVersion)
			{
				case use_ip_version.use_ip_version_prefer_ipv6: address = v6 ?? v4; break;
				case use_ip_version.use_ip_version_force_ipv6: address = v6; break;
				case use_ip_version.use_ip_version_force_ipv4: address = v4; break;
				default: address = v4 ?? v6; break;
			}
			AddDestinationAddressEntry(bstrDestinationAddress);
			Run run = new Run { Destination = bstrDestinationAddress, Trace = optTraceRoute != 0 };
			run.Thread = new Thread(() => Execute(run, address)) { IsBackground = true };
			lock (sync)
			{
				runs.Add(run);
			}
			run.Thread.Start();
			return address == null ? 11018 : 0;
		}

		public int ICMPSendEchoRequest2(object varDestinationAddress)
		{
			return ICMPSendEchoRequest(Convert.ToString(varDestinationAddress));
		}

		public void ICMPReset()
		{
			Stop(run => true);
		}

		public void PingReset()
		{
			Stop(run => !run.Trace);
		}

		public void TraceRouteReset()
		{
			Stop(run => run.Trace);
		}

		public int PingGetReply(ref object pvarRemoteAddress, ref object pvarStatus, ref object pvarReplyingAddress, ref object pvarResolvedReplyingAddress, ref object pvarDataSize, ref object pvarRoundTripTime, ref object pvarTTL, ref object pvarCountHopsInfo)
		{
			Reply reply = Take(pingReplies, ref pvarRemoteAddress, ref pvarStatus, ref pvarReplyingAddress, ref pvarResolvedReplyingAddress, ref pvarDataSize, ref pvarRoundTripTime, ref pvarTTL);
			if (reply == null)
			{
				return 1;
			}
			pvarCountHopsInfo = reply.CountHops;
			return 0;
		}

		public int TracerouteGetReply(ref object pvarRemoteAddress, ref object pvarStatus, ref object pvarReplyingAddress, ref object pvarResolvedReplyingAddress, ref object pvarDataSize, ref object pvarRoundTripTime, ref object pvarTTL, ref object pvarHop, ref object pvarPacket)
		{
			Reply reply = Take(traceReplies, ref pvarRemoteAddress, ref pvarStatus, ref pvarReplyingAddress, ref pvarResolvedReplyingAddress, ref pvarDataSize, ref pvarRoundTripTime, ref pvarTTL);
			if (reply == null)
			{
				return 1;
			}
			pvarHop = reply.Hop;
			pvarPacket = reply.Packet;
			return 0;
		}

		/// <summary>
		/// Stops every run and waits for each to end.
		/// </summary>
		public short Shutdown()
		{
			Thread[] threads;
			lock (sync)
			{
				threads = runs.Select(run => run.Thread).ToArray();
			}
			ICMPReset();
			foreach (Thread thread in threads)
			{
				thread.Join();
			}
			return 0;
		}

		public void AboutBox()
		{
			MessageBox.Show("ICMP control replacement: pings and traces over raw ICMP sockets.", "About");
		}

		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
		{
			// A COM connection point container hands back an enumerator of its connection points
			// here; this stub throws.
			throw new NotImplementedException();
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			// An IID other than _DSKIcmpEvents gives a null connection point and no error, whereas
			// a COM container fails the call with CONNECT_E_NOCONNECTION.
			ppCP = riid == typeof(_DSKIcmpEvents).GUID ? this : null;
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			pIID = typeof(_DSKIcmpEvents).GUID;
		}

		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
		{
			ppCPC = this;
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			lock (sync)
			{
				pdwCookie = ++lastCookie;
				// A sink without _DSKIcmpEvents throws InvalidCastException here, whereas COM's
				// Advise returns CONNECT_E_CANNOTCONNECT.
				sinks.Add(pdwCookie, (_DSKIcmpEvents)pUnkSink);
			}
		}

		public void Unadvise(int dwCookie)
		{
			lock (sync)
			{
				// An unknown cookie is ignored, whereas COM's Unadvise returns
				// CONNECT_E_NOCONNECTION.
				sinks.Remove(dwCookie);
			}
		}

		public void EnumConnections(out IEnumConnections ppEnum)
		{
			// COM's EnumConnections returns an enumerator of the current connections; this stub
			// throws.
			throw new NotImplementedException();
		}

		private static IPAddress[] Addresses(string host)
		{
			try
			{
				return string.IsNullOrEmpty(host) ? new IPAddress[0] : Dns.GetHostAddresses(host);
			}
			catch (SocketException)
			{
				return new IPAddress[0];
			}
		}

		private void Execute(Run run, IPAddress address)
		{
			if (address == null)
			{
				Report(run, new Reply { Status = 11018, Hop = 1, Packet = 1, CountHops = "1/0" });
			}
			else
			{
				using (EchoSocket socket = new EchoSocket(address))
				{
					if (run.Trace)
					{
						Trace(run, socket, address.ToString());
					}
					else
					{
						Ping(run, socket);
					}
				}
			}
			lock (sync)
			{
				runs.Remove(run);
			}
			Fire(sink =>
			{
				if (run.Trace)
				{
					sink.TracerouteCompleted();
				}
				else
				{
					sink.PingCompleted();
				}
				sink.IcmpCompleted();
			});
		}

		/// <summary>
		/// optCount requests optInterval ms apart, or until reset when optCount is 0.
		/// </summary>
		private void Ping(Run run, EchoSocket socket)
		{
			for (int count = 1; optCount == 0 || count <= optCount; count++)
			{
				Reply reply = run.Stopped.WaitOne(count == 1 ? 0 : optInterval) ? null : socket.Echo(optTTL, optTOS, optDoNotFragment != 0, optSize, optTimeout, run.Stopped);
				if (reply == null)
				{
					return;
				}
				// The hops are estimated from the initial TTLs in use: 64, 128 and 255.
				int hops = reply.Ttl == 0 ? 0 : (reply.Ttl <= 64 ? 64 : reply.Ttl <= 128 ? 128 : 255) - reply.Ttl;
				reply.CountHops = count + "/" + hops;
				Report(run, reply);
			}
		}

		/// <summary>
		/// optTraceroutePacketCount requests a hop, with the hop as TTL, up to the hop at which the
		/// destination itself answers or optTraceRouteMaxHopsNumber.
		/// </summary>
		private void Trace(Run run, EchoSocket socket, string address)
		{
			bool reached = false;
			for (short hop = 1; hop <= optTraceRouteMaxHopsNumber && !reached; hop++)
			{
				for (short packet = 1; packet <= optTraceroutePacketCount; packet++)
				{
					Reply reply = socket.Echo(hop, optTOS, optDoNotFragment != 0, optSize, optTimeout, run.Stopped);
					if (reply == null)
					{
						return;
					}
					reached |= reply.Address == address;
					reply.Hop = hop;
					reply.Packet = packet;
					Report(run, reply);
				}
			}
		}

		/// <summary>
		/// Fires the reply's events, or keeps it for polling while optNotify is 0.
		/// </summary>
		private void Report(Run run, Reply reply)
		{
			reply.Destination = run.Destination;
			reply.Name = "";
			if (optResolve != 0 && reply.Address != "")
			{
				try
				{
					string name = Dns.GetHostEntry(reply.Address).HostName;
					// Where no name is found, Mono gives the address back, at times with a stray scope id.
					IPAddress unnamed;
					reply.Name = IPAddress.TryParse(name, out unnamed) ? reply.Address : name;
				}
				catch (SocketException)
				{
				}
			}
			if (optNotify == 0)
			{
				Queue<Reply> kept = run.Trace ? traceReplies : pingReplies;
				lock (kept)
				{
					kept.Enqueue(reply);
				}
				return;
			}
			string message = "Reply from " + reply.Address + ": bytes=" + reply.DataSize + " time=" + reply.RoundTripTime + "ms TTL=" + reply.Ttl + " status=" + reply.Status;
			Fire(sink =>
			{
				if (run.Trace)
				{
					sink.TracerouteReplyReceived(reply.Destination, reply.Status, reply.Address, reply.Name, reply.DataSize, reply.RoundTripTime, reply.Ttl, reply.Hop, reply.Packet);
					sink.TracerouteReplyReceived2(reply.Destination, reply.Status, reply.Address, reply.Name, reply.DataSize, reply.RoundTripTime, reply.Ttl, reply.Hop, reply.Packet);
				}
				else
				{
					sink.PingReplyReceived(reply.Destination, reply.Status, reply.Address, reply.Name, reply.DataSize, reply.RoundTripTime, reply.Ttl, reply.CountHops);
					sink.PingReplyReceived2(reply.Destination, reply.Status, reply.Address, reply.Name, reply.DataSize, reply.RoundTripTime, reply.Ttl, reply.CountHops);
				}
				sink.IcmpReplyReceived(reply.Destination, message, (short)reply.Status);
			});
		}

		private void Fire(Action<_DSKIcmpEvents> raise)
		{
			_DSKIcmpEvents[] targets;
			lock (sync)
			{
				targets = sinks.Values.ToArray();
			}
			foreach (_DSKIcmpEvents sink in targets)
			{
				raise(sink);
			}
		}

		/// <summary>
		/// Hands out the oldest kept reply and the values that pings and traces share, or null and
		/// leaves them as they were when none is kept.
		/// </summary>
		private static Reply Take(Queue<Reply> kept, ref object remoteAddress, ref object status, ref object replyingAddress, ref object resolvedReplyingAddress, ref object dataSize, ref object roundTripTime, ref object ttl)
		{
			Reply reply;
			lock (kept)
			{
				if (kept.Count == 0)
				{
					return null;
				}
				reply = kept.Dequeue();
			}
			remoteAddress = reply.Destination;
			status = reply.Status;
			replyingAddress = reply.Address;
			resolvedReplyingAddress = reply.Name;
			dataSize = reply.DataSize;
			roundTripTime = reply.RoundTripTime;
			ttl = reply.Ttl;
			return reply;
		}

		private void Stop(Func<Run, bool> which)
		{
			lock (sync)
			{
				foreach (Run run in runs.Where(which))
				{
					run.Stopped.Set();
				}
			}
		}

		private class Run
		{
			public string Destination;

			public bool Trace;

			public Thread Thread;

			public readonly ManualResetEvent Stopped = new ManualResetEvent(false);
		}
	}

	/// <summary>
	/// One reply as the control's events and GetReply methods hand it out.
	/// </summary>
	internal class Reply
	{
		public string Destination;
		public int Status;
		public string Address = "";
		public string Name;
		public short DataSize;
		public int RoundTripTime;
		public short Ttl;
		public short Hop;
		public short Packet;
		public string CountHops;
	}
}
