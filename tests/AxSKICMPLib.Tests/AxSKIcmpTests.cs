/*
 * Drives AxSKIcmp, placed on a form, through pings, traces, the destination list, the option
 * properties and the reset and shutdown calls, with every request sent to loopback. xUnit builds a
 * fresh instance for each test, so options and the destination list start at their defaults, while
 * options set within a test carry over to its later sends. Most tests wait on completed, which the
 * IcmpCompleted handler sets when a run ends, and then compare the gathered event strings in
 * order.
 */
using System;
using System.Collections.Concurrent;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using AxSKICMPLib;
using SKICMPLib;
using Xunit;

/// <summary>
/// AxSKIcmp placed on a form as the demos' designer code places it, on the stand-ins of stubs/.
/// The control fires its events on its own threads, so they are gathered and checked here.
/// </summary>
public class AxSKIcmpTests : IDisposable
{
	private readonly Form form = new Form();

	private readonly AxSKIcmp icmp = new AxSKIcmp();

	private readonly ConcurrentQueue<string> events = new ConcurrentQueue<string>();

	private readonly ManualResetEvent completed = new ManualResetEvent(false);

	public AxSKIcmpTests()
	{
		((ISupportInitialize)icmp).BeginInit();
		form.Controls.Add(icmp);
		((ISupportInitialize)icmp).EndInit();
		icmp.PingReplyReceived += (s, e) => events.Enqueue("Ping " + e.strRemoteAddress + " " + e.lStatus + " " + e.strReplyingAddress + " " + e.nDataSize);
		icmp.PingCompleted += (s, e) => events.Enqueue("PingCompleted");
		icmp.TracerouteCompleted += (s, e) => events.Enqueue("TracerouteCompleted");
		icmp.IcmpCompleted += (s, e) => { events.Enqueue("IcmpCompleted"); completed.Set(); };
	}

	public void Dispose()
	{
		// Stops any run a test left going, such as a ping with optCount 0 that never ends by
		// itself, before the form and its child control are disposed.
		icmp.ICMPReset();
		form.Dispose();
	}

	private void Send(object destination)
	{
		// Reset first, because completed stays set after an earlier run in the same test; a run
		// that never reports IcmpCompleted within 10 s fails the test.
		completed.Reset();
		icmp.ICMPSendEchoRequest2(destination);
		Assert.True(completed.WaitOne(10000));
	}

	[Fact]
	public void OptionsReadBackAndResetICMPSettingsRestoresThem()
	{
		// The defaults are read before anything changes, from the control as its constructor left
		// it; the count of 17 fails as soon as an opt property is added or removed.
		PropertyInfo[] options = typeof(AxSKIcmp).GetProperties().Where(p => p.Name.StartsWith("opt")).ToArray();
		object[] defaults = options.Select(option => option.GetValue(icmp)).ToArray();
		Assert.Equal(17, options.Length);
		for (int i = 0; i < options.Length; i++)
		{
			// 40 + i gives each option its own value (40, 41, ...), so a property that reads or
			// writes another's value shows up as a mismatch.
			options[i].SetValue(icmp, Convert.ChangeType(40 + i, options[i].PropertyType));
		}
		Assert.Equal(options.Select((option, i) => Convert.ChangeType(40 + i, option.PropertyType)), options.Select(option => option.GetValue(icmp)));
		icmp.ResetICMPSettings();
		Assert.Equal(defaults, options.Select(option => option.GetValue(icmp)));
	}

	[Fact]
	public void SizeCountAndIntervalShapeAPing()
	{
		icmp.optSize = 100;
		icmp.optCount = 2;
		icmp.optInterval = 300;
		// The second of the two requests waits optInterval first, so the run lasts at least 300
		// ms; the last field of each Ping line is the data size, 100.
		DateTime start = DateTime.Now;
		Send("localhost");
		Assert.True(DateTime.Now - start >= TimeSpan.FromMilliseconds(300));
		Assert.Equal(new[] { "Ping localhost 0 127.0.0.1 100", "Ping localhost 0 127.0.0.1 100", "PingCompleted", "IcmpCompleted" }, events);
	}

	[Fact]
	public void WithNotifyOffRepliesAreKeptForPolling()
	{
		// With optNotify at 0, replies are queued instead of firing reply events, so only the
		// completion events are seen.
		icmp.optNotify = 0;
		icmp.optCount = 2;
		icmp.optInterval = 10;
		Send("localhost");
		Assert.Equal(new[] { "PingCompleted", "IcmpCompleted" }, events);
		object remote = null, status = null, from = null, name = null, size = null, time = null, ttl = null, countHops = null, hop = null, packet = null;
		Assert.Equal(0, icmp.PingGetReply(ref remote, ref status, ref from, ref name, ref size, ref time, ref ttl, ref countHops));
		// The status arrives boxed as an int and the TTL boxed as a short, the types of Reply's
		// fields; 64 is the loopback TTL this test expects.
		Assert.Equal(new object[] { "localhost", 0, "127.0.0.1", (short)64 }, new[] { remote, status, from, ttl });
		Assert.StartsWith("1/", (string)countHops);
		Assert.Equal(0, icmp.PingGetReply(ref remote, ref status, ref from, ref name, ref size, ref time, ref ttl, ref countHops));
		Assert.StartsWith("2/", (string)countHops);
		// The third call finds the queue empty, returns nonzero and leaves every ref argument
		// unchanged, so countHops still holds the second reply's value.
		Assert.NotEqual(0, icmp.PingGetReply(ref remote, ref status, ref from, ref name, ref size, ref time, ref ttl, ref countHops));
		Assert.StartsWith("2/", (string)countHops);

		icmp.optTraceRoute = 1;
		icmp.optTraceroutePacketCount = 1;
		Send("127.0.0.1");
		Assert.Equal(0, icmp.TracerouteGetReply(ref remote, ref status, ref from, ref name, ref size, ref time, ref ttl, ref hop, ref packet));
		Assert.Equal(new object[] { "127.0.0.1", 0, (short)1, (short)1 }, new[] { remote, status, hop, packet });
		Assert.NotEqual(0, icmp.TracerouteGetReply(ref remote, ref status, ref from, ref name, ref size, ref time, ref ttl, ref hop, ref packet));
	}

	[Fact]
	public void DestinationListTakesEachAddressOnceAndWalksTheActiveOnes()
	{
		Assert.Equal(0, icmp.AddDestinationAddressEntry("127.0.0.1"));
		Assert.NotEqual(0, icmp.AddDestinationAddressEntry("127.0.0.1"));
		Assert.NotEqual(0, icmp.AddDestinationAddressEntry(""));
		// With optCount at 0 the ping runs until reset, so "localhost" stays active through the
		// checks; it is listed at index 1 as the given string, not as a resolved address.
		icmp.optCount = 0;
		icmp.ICMPSendEchoRequest("localhost");
		Assert.Equal(2, icmp.CountDestinationAddressEntries());
		string address = null;
		short index = -1;
		Assert.Equal(0, icmp.GetDestinationAddressByIndex(1, ref address));
		Assert.Equal("localhost", address);
		Assert.NotEqual(0, icmp.GetDestinationAddressByIndex(2, ref address));
		Assert.Equal(0, icmp.GetAnyActiveDestinationAddress(ref address, ref index));
		Assert.Equal(new object[] { "localhost", (short)1 }, new object[] { address, index });
		Assert.NotEqual(0, icmp.GetNextActiveDestinationAddress(index, ref address, ref index));
		icmp.ICMPReset();
		// A run removes itself from the active runs before it fires IcmpCompleted, so after this
		// wait no entry is active.
		Assert.True(completed.WaitOne(10000));
		Assert.NotEqual(0, icmp.GetAnyActiveDestinationAddress(ref address, ref index));
		icmp.DeleteDestinationAddressEntry("127.0.0.1");
		Assert.Equal(1, icmp.CountDestinationAddressEntries());
	}

	[Fact]
	public void ImportAddsTheMachinesAddressesAndOverwriteClearsFirst()
	{
		icmp.AddDestinationAddressEntry("::1");
		Assert.Equal(1, icmp.ImportDestinationAddressList("localhost", 0));
		Assert.Equal(0, icmp.ImportDestinationAddressList("localhost", 0));
		Assert.Equal(2, icmp.CountDestinationAddressEntries());
		Assert.Equal(1, icmp.ImportDestinationAddressList("localhost", 1));
		string address = null;
		Assert.Equal(0, icmp.GetDestinationAddressByIndex(0, ref address));
		Assert.Equal(new object[] { (short)1, "127.0.0.1" }, new object[] { icmp.CountDestinationAddressEntries(), address });
	}

	[Fact]
	public void VariantAndIcmpEventsCarryTheReply()
	{
		icmp.optCount = 1;
		icmp.PingReplyReceived2 += (s, e) => events.Enqueue("Ping2 " + e.varRemoteAddress + " " + e.lStatus + " " + e.varReplyingAddress + " " + e.varCountHopsInfo);
		icmp.TracerouteReplyReceived2 += (s, e) => events.Enqueue("Trace2 " + e.varRemoteAddress + " " + e.lStatus + " " + e.varReplyingAddress + " " + e.nHop + "." + e.nPacket);
		icmp.IcmpReplyReceived += (s, e) => events.Enqueue("Icmp " + e.strRemoteAddress + " " + e.nStatus + " " + (e.strMessage.Contains("127.0.0.1") ? "message" : e.strMessage));
		// Each ping reply fires PingReplyReceived, PingReplyReceived2 and IcmpReplyReceived in
		// that order; "1/0" is request 1 with 64 - 64 = 0 hops. No handler is attached to
		// TracerouteReplyReceived here, so the trace gives only Trace2 and Icmp lines.
		Send("localhost");
		icmp.optTraceRoute = 1;
		icmp.optTraceroutePacketCount = 1;
		Send("localhost");
		Assert.Equal(new[] { "Ping localhost 0 127.0.0.1 32", "Ping2 localhost 0 127.0.0.1 1/0", "Icmp localhost 0 message", "PingCompleted", "IcmpCompleted", "Trace2 localhost 0 127.0.0.1 1.1", "Icmp localhost 0 message", "TracerouteCompleted", "IcmpCompleted" }, events);
	}

	[Fact]
	public void PingResetAndTraceRouteResetStopOnlyTheirOwnRuns()
	{
		int traced = 0;
		icmp.TracerouteReplyReceived += (s, e) => Interlocked.Increment(ref traced);
		icmp.optCount = 0;
		icmp.ICMPSendEchoRequest("localhost");
		// The trace flag is taken when a run starts, so setting optTraceRoute after the first send
		// leaves that run a ping; 30000 packets keep the trace on hop 1 until it is reset.
		icmp.optTraceRoute = 1;
		icmp.optTraceroutePacketCount = 30000;
		icmp.ICMPSendEchoRequest("127.0.0.1");
		icmp.PingReset();
		Assert.True(completed.WaitOne(10000));
		string address = null;
		short index = -1;
		Assert.Equal(0, icmp.GetAnyActiveDestinationAddress(ref address, ref index));
		Assert.Equal("127.0.0.1", address);
		completed.Reset();
		icmp.TraceRouteReset();
		Assert.True(completed.WaitOne(10000));
		Assert.True(traced < 30000);
		// Ping reply lines are filtered out because the number sent before PingReset varies.
		Assert.Equal(new[] { "PingCompleted", "IcmpCompleted", "TracerouteCompleted", "IcmpCompleted" }, events.Where(e => !e.StartsWith("Ping ")));
	}

	[Fact]
	public void ShutdownEndsAnUntilResetPingBeforeItReturns()
	{
		icmp.optCount = 0;
		icmp.ICMPSendEchoRequest("localhost");
		// Shutdown joins each run's thread, and a run fires IcmpCompleted on that thread before it
		// ends, so completed is already set when Shutdown returns.
		Assert.Equal(0, icmp.Shutdown());
		Assert.True(completed.WaitOne(0));
	}

	[Fact]
	public void UnresolvableDestinationGives11018AndOneReply()
	{
		icmp.optUseIpProtocolVersion = (short)use_ip_version.use_ip_version_force_ipv4;
		completed.Reset();
		// Forcing IPv4 leaves "::1" with no usable address, so the send returns 11018 and the run
		// reports one reply with an empty replying address and a data size of 0, hence the double
		// space.
		Assert.Equal(11018, icmp.ICMPSendEchoRequest("::1"));
		Assert.True(completed.WaitOne(10000));
		Assert.Equal(new[] { "Ping ::1 11018  0", "PingCompleted", "IcmpCompleted" }, events);
	}

	[Fact]
	public void EventProviderAdvisesSinkHelpersOnTheControl()
	{
		// The control is used here without the AxHost wrapper; the event interface's
		// ComEventInterfaceAttribute names the provider class, which is built on the control.
		Stubs.IcmpControl control = new Stubs.IcmpControl { optCount = 1 };
		Type provider = typeof(_DSKIcmpEvents_Event).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
		_DSKIcmpEvents_Event source = (_DSKIcmpEvents_Event)Activator.CreateInstance(provider, control);
		source.PingReplyReceived += (remote, status, from, name, size, time, ttl, countHops) => events.Enqueue(remote + " " + status + " " + from);
		source.PingCompleted += () => completed.Set();
		control.ICMPSendEchoRequest("localhost");
		Assert.True(completed.WaitOne(10000));
		Assert.Equal(new[] { "localhost 0 127.0.0.1" }, events);

		// Dispose unadvises the sinks; only then does ReleaseComObject refuse the managed control.
		Assert.Throws<ArgumentException>(((IDisposable)source).Dispose);
		completed.Reset();
		((_DSKIcmpEvents_Event)Activator.CreateInstance(provider, control)).PingCompleted += () => completed.Set();
		control.ICMPSendEchoRequest("localhost");
		Assert.True(completed.WaitOne(10000));
		// The second ping adds no line, so the first provider's handler stopped receiving replies
		// even though its Dispose threw.
		Assert.Single(events);
	}
}
