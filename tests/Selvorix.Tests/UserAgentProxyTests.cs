/*
 * Tests that UserAgentProxy, built over a session and a form, re-raises the session's callbacks as
 * its own events on the form's thread and keeps their arguments in order. The nested Session hands
 * itself out as the connection point and keeps whatever sink is advised on it. The tests can then
 * call that sink directly from any thread. Each handler turns its event into a text line through
 * Line, and the test compares those lines with the expected ones.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using System.Windows.Forms;
using selvorix;
using Xunit;
using static Selvorix.Tests.Callbacks;

namespace Selvorix.Tests {
	public class UserAgentProxyTests {
		/// <summary>
		/// A session that keeps the sink advised on it, so the test can raise its callbacks on the
		/// thread it chooses.
		/// </summary>
		class Session : UserAgent, IConnectionPointContainer, IConnectionPoint {
			/// <summary>
			/// Filled by Advise; the tests read it only after building the proxy.
			/// </summary>
			public _IUserAgentEvents Sink;
			/// <summary>
			/// Any request for a connection point other than the events interface fails the test.
			/// </summary>
			public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { Assert.Equal(typeof(_IUserAgentEvents).GUID, riid); ppCP = this; }
			/// <summary>
			/// The cookie is fixed at 1, and a second Advise would replace the stored sink.
			/// </summary>
			public void Advise(object pUnkSink, out int pdwCookie) { Sink = (_IUserAgentEvents)pUnkSink; pdwCookie = 1; }
			public void Unadvise(int dwCookie) { throw new NotImplementedException(); }
			public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
			public void GetConnectionInterface(out Guid pIID) { throw new NotImplementedException(); }
			public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotImplementedException(); }
			public void EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }
			/// <summary>
			/// These session members throw, so a proxy that touched them during event delivery
			/// would fail these tests.
			/// </summary>
			public CallMaker CallMaker { get { throw new NotImplementedException(); } }
			public Registrator Registrator { get { throw new NotImplementedException(); } }
			public Messager Messager { get { throw new NotImplementedException(); } }
			public VoiceSettings VoiceSettings { get { throw new NotImplementedException(); } }
			public string LastError { get { throw new NotImplementedException(); } }
			public void AddTransport(Transport transport, int port) { throw new NotImplementedException(); }
			public int FindPort(int from, int to, PortType type, int count) { throw new NotImplementedException(); }
			public void Startup(int rtpPort, Transport transport, string outboundProxy, string stun) { throw new NotImplementedException(); }
			public void Shutdown() { throw new NotImplementedException(); }
		}

		[Fact]
		public void AnEventReachesTheSubscriberOnTheOwnersThread() {
			var session = new Session();
			using (var owner = new Form()) {
				// Reading Handle creates the form's window on this thread, so the form has an
				// owning thread before the proxy is built.
				Assert.NotEqual(IntPtr.Zero, owner.Handle);
				var proxy = new UserAgentProxy(session, owner);
				Thread ownerThread = Thread.CurrentThread;
				var seen = new List<string>();
				// The last field of each line records whether the handler ran on the owner's
				// thread.
				proxy.OnConnected += (callId, remoteUri, contact) => seen.Add(Line("OnConnected", callId, remoteUri, contact, Thread.CurrentThread == ownerThread));

				// Raised on the owner's thread, so the handler has run by the time the call
				// returns and no pumping is needed.
				session.Sink.OnConnected(1, "sip:bob@here", "contact1");
				Assert.Equal(new[] { "OnConnected 1 sip:bob@here contact1 True" }, seen);

				// Raised from a second thread; after Join the test pumps messages until a second
				// line arrives rather than assume it already has.
				var other = new Thread(() => session.Sink.OnConnected(2, "sip:carol@there", "contact2"));
				other.Start();
				other.Join();
				PumpUntil(() => seen.Count == 2);
				Assert.Equal("OnConnected 2 sip:carol@there contact2 True", seen.Last());
			}
		}

		[Fact]
		public void EachSessionEventGoesToItsOwnEventWithTheArgumentsInOrder() {
			var session = new Session();
			using (var owner = new Form()) {
				Assert.NotEqual(IntPtr.Zero, owner.Handle);
				var proxy = new UserAgentProxy(session, owner);
				var seen = new List<string>();
				proxy.OnRegistered += () => seen.Add(Line("OnRegistered"));
				proxy.OnRegistrationFailed += (a, b) => seen.Add(Line("OnRegistrationFailed", a, b));
				proxy.OnUnregistered += () => seen.Add(Line("OnUnregistered"));
				proxy.OnMessageSent += (a, b) => seen.Add(Line("OnMessageSent", a, b));
				proxy.OnMessageFailed += (a, b, c, d) => seen.Add(Line("OnMessageFailed", a, b, c, d));
				proxy.OnMessageReceived += (a, b, c, d, e) => seen.Add(Line("OnMessageReceived", a, b, c, d, e));
				proxy.OnTypingIndication += (a, b, c, d) => seen.Add(Line("OnTypingIndication", a, b, c, d));
				proxy.OnConnected += (a, b, c) => seen.Add(Line("OnConnected", a, b, c));
				proxy.OnTerminated += (a, b, c, d, e) => seen.Add(Line("OnTerminated", a, b, c, d, e));
				proxy.OnIncomingCall += (a, b, c) => seen.Add(Line("OnIncomingCall", a, b, c));
				proxy.OnIncomingCallRingingStart += (a, b, c) => seen.Add(Line("OnIncomingCallRingingStart", a, b, c));
				proxy.OnIncomingCallRingingStop += (a, b, c) => seen.Add(Line("OnIncomingCallRingingStop", a, b, c));
				proxy.OnDtmf += (a, b, c, d) => seen.Add(Line("OnDtmf", a, b, c, d));
				proxy.OnRxRequest += (a, b, c) => seen.Add(Line("OnRxRequest", a, b, c));
				proxy.OnRxResponse += (a, b, c) => seen.Add(Line("OnRxResponse", a, b, c));
				proxy.OnTxRequest += (a, b, c) => seen.Add(Line("OnTxRequest", a, b, c));
				proxy.OnTxResponse += (a, b, c) => seen.Add(Line("OnTxResponse", a, b, c));

				// Every callback is raised on the owner's thread, so the lines land in seen in
				// call order.
				CallEach(session.Sink);

				// The proxy has no events for transfer, wave, voice mail, hold and media, and hands
				// an incoming call on without its toUri.
				var unhandled = new[] { "OnCallTransferStatus", "OnPlayWaveDone", "OnVoiceMailMsg", "OnHold", "OnMediaActivation" };
				// Lines whose first word names an unhandled event are dropped, and the " to8 "
				// field is cut out, so a line shaped "X a to8 b" is expected as "X a b".
				var expected = Expected.Where(line => !unhandled.Contains(line.Split(' ')[0])).Select(line => line.Replace(" to8 ", " "));
				Assert.Equal(expected, seen);
			}
		}
	}
}
