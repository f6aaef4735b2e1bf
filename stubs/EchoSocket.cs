// Part of the replacement for the native ICMP control (see IcmpControl.cs): one raw ICMP socket
// (ICMPv6 for an IPv6 destination) through libc, since Mono's Ping reports neither TTL-expired
// hops nor reply TTLs, and Mono's Socket has no ICMPv6. Needs root.
namespace Stubs
{
	using System;
	using System.Diagnostics;
	using System.Linq;
	using System.Net;
	using System.Net.Sockets;
	using System.Runtime.InteropServices;
	using System.Threading;

	internal sealed unsafe class EchoSocket : IDisposable
	{
		private static int nextIdentifier = Process.GetCurrentProcess().Id;

		private readonly bool v6;

		private readonly int fd;

		private readonly byte[] sockaddr;

		private readonly ushort identifier = (ushort)Interlocked.Increment(ref nextIdentifier);

		private ushort sequence;

		private readonly byte[] buffer = new byte[65536], name = new byte[28], control = new byte[64];

		public EchoSocket(IPAddress destination)
		{
			v6 = destination.AddressFamily == AddressFamily.InterNetworkV6;
			fd = socket(v6 ? 10 : 2, 3, v6 ? 58 : 1);
			if (fd < 0)
			{
				throw new SocketException(Marshal.GetLastWin32Error());
			}
			// The reply's TTL (hop limit) comes as ancillary data: IP_RECVTTL, IPV6_RECVHOPLIMIT.
			SetOption(v6 ? 51 : 12, 1);
			sockaddr = new byte[v6 ? 28 : 16];
			sockaddr[0] = (byte)(v6 ? 10 : 2);
			destination.GetAddressBytes().CopyTo(sockaddr, v6 ? 8 : 4);
		}

		/// <summary>
		/// Sends one echo request with data of the given size and waits up to timeout ms for the
		/// answer to it: an echo reply or an ICMP error quoting it. Returns null once stopped is set.
		/// </summary>
		public Reply Echo(short ttl, short tos, bool doNotFragment, short size, int timeout, WaitHandle stopped)
		{
			SetOption(v6 ? 16 : 2, ttl);
			SetOption(v6 ? 67 : 1, tos);
			SetOption(v6 ? 62 : 10, doNotFragment ? (v6 ? 1 : 2) : 0);
			ushort number = ++sequence;
			byte[] packet = new byte[8 + size];
			packet[0] = (byte)(v6 ? 128 : 8);
			packet[4] = (byte)(identifier >> 8);
			packet[5] = (byte)identifier;
			packet[6] = (byte)(number >> 8);
			packet[7] = (byte)number;
			if (!v6)
			{
				// The kernel fills in the ICMPv6 checksum, not the ICMP one.
				ushort checksum = Checksum(packet);
				packet[2] = (byte)(checksum >> 8);
				packet[3] = (byte)checksum;
			}
			Stopwatch watch = Stopwatch.StartNew();
			sendto(fd, packet, (IntPtr)packet.Length, 0, sockaddr, sockaddr.Length);
			for (int left = timeout; left > 0; left = timeout - (int)watch.ElapsedMilliseconds)
			{
				if (stopped.WaitOne(0))
				{
					return null;
				}
				int controlLength;
				int length = Receive(Math.Min(left, 100), out controlLength);
				// A raw IPv4 socket gets the IP header too.
				int start = v6 ? 0 : (buffer[0] & 0xF) * 4;
				if (length < start + 8)
				{
					continue;
				}
				int status = Status(buffer[start], buffer[start + 1]);
				// An error quotes the request after its own 8 bytes: its IP header, then its ICMP header.
				int request = status == 0 ? start : start + 8 + (v6 ? 40 : (buffer[start + 8] & 0xF) * 4);
				if (status < 0 || length < request + 8 || buffer[request + 4] != packet[4] || buffer[request + 5] != packet[5] || buffer[request + 6] != packet[6] || buffer[request + 7] != packet[7])
				{
					continue;
				}
				return new Reply
				{
					Status = status,
					Address = new IPAddress(name.Skip(v6 ? 8 : 4).Take(v6 ? 16 : 4).ToArray()).ToString(),
					DataSize = (short)(length - start - 8),
					RoundTripTime = (int)watch.ElapsedMilliseconds,
					Ttl = ReceivedTtl(controlLength)
				};
			}
			return new Reply { Status = 11010 };
		}

		/// <summary>
		/// The status of an answer as .NET's IPStatus numbers it, or -1 for what is no answer to an
		/// echo request (the requests themselves among them, seen on loopback).
		/// </summary>
		private int Status(int type, int code)
		{
			if (type == (v6 ? 129 : 0))
			{
				return 0;
			}
			if (type == (v6 ? 3 : 11))
			{
				return 11013 + Math.Min(code, 1);
			}
			if (type == (v6 ? 1 : 3))
			{
				return v6 ? new[] { 11002, 11004, 11003, 11003 }[Math.Min(code, 3)] : code <= 3 ? 11002 + code : 11003;
			}
			if (type == (v6 ? 4 : 12))
			{
				return 11015;
			}
			if (type == (v6 ? 2 : 4))
			{
				return v6 ? 11009 : 11016;
			}
			return -1;
		}

		private static ushort Checksum(byte[] packet)
		{
			int sum = 0;
			for (int i = 0; i < packet.Length; i += 2)
			{
				sum += (packet[i] << 8) | (i + 1 < packet.Length ? packet[i + 1] : 0);
			}
			sum = (sum >> 16) + (sum & 0xFFFF);
			return (ushort)~(sum + (sum >> 16));
		}

		private void SetOption(int option, int value)
		{
			setsockopt(fd, v6 ? 41 : 0, option, ref value, sizeof(int));
		}

		private int Receive(int timeout, out int controlLength)
		{
			controlLength = 0;
			PollFd pollFd = new PollFd { Fd = fd, Events = 1 };
			if (poll(&pollFd, (IntPtr)1, timeout) <= 0)
			{
				return -1;
			}
			fixed (byte* data = buffer, address = name, ancillary = control)
			{
				IoVec iov = new IoVec { Base = (IntPtr)data, Length = (IntPtr)buffer.Length };
				MsgHdr message = new MsgHdr { Name = (IntPtr)address, NameLength = name.Length, Iov = (IntPtr)(&iov), IovLength = (IntPtr)1, Control = (IntPtr)ancillary, ControlLength = (IntPtr)control.Length };
				int length = (int)recvmsg(fd, &message, 0);
				controlLength = (int)message.ControlLength;
				return length;
			}
		}

		/// <summary>
		/// Walks the control messages for IP_TTL (level IP) or IPV6_HOPLIMIT (level IPv6).
		/// </summary>
		private short ReceivedTtl(int controlLength)
		{
			for (int at = 0; at + 20 <= controlLength; at += (BitConverter.ToInt32(control, at) + 7) & ~7)
			{
				if (BitConverter.ToInt32(control, at + 8) == (v6 ? 41 : 0) && BitConverter.ToInt32(control, at + 12) == (v6 ? 52 : 2))
				{
					return (short)BitConverter.ToInt32(control, at + 16);
				}
			}
			return 0;
		}

		public void Dispose()
		{
			close(fd);
		}

		private struct PollFd
		{
			public int Fd;
			public short Events;
			public short Revents;
		}

		private struct IoVec
		{
			public IntPtr Base;
			public IntPtr Length;
		}

		private struct MsgHdr
		{
			public IntPtr Name;
			public int NameLength;
			public IntPtr Iov;
			public IntPtr IovLength;
			public IntPtr Control;
			public IntPtr ControlLength;
			public int Flags;
		}

		[DllImport("libc", SetLastError = true)]
		private static extern int socket(int domain, int type, int protocol);

		[DllImport("libc")]
		private static extern int setsockopt(int fd, int level, int name, ref int value, int length);

		[DllImport("libc")]
		private static extern IntPtr sendto(int fd, byte[] data, IntPtr length, int flags, byte[] address, int addressLength);

		[DllImport("libc")]
		private static extern int poll(PollFd* fds, IntPtr count, int timeout);

		[DllImport("libc")]
		private static extern IntPtr recvmsg(int fd, MsgHdr* message, int flags);

		[DllImport("libc")]
		private static extern int close(int fd);
	}
}
