/*
 * Tests the AxUserAgent wrapper from both ends. The first test calls through the wrapper into the
 * SDK object and checks that its callbacks come back as wrapper events. It starts with a UDP
 * transport, registers, then fails a registration, then calls after Shutdown. The second test
 * drives AxUserAgentEventMulticaster with every callback and checks each wrapper event gets its
 * own fields in order. Events are awaited with PumpUntil because they need not arrive before the
 * call that caused them returns.
 */
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using Axselvorix;
using selvorix;
using Xunit;
using static Selvorix.Tests.Callbacks;

namespace Selvorix.Tests {
	public class AxUserAgentTests {
		/// <summary>
		/// Binding to port 0 lets the system choose a free loopback UDP port. Disposing the socket
		/// frees the port again, so it is free but not held when AddTransport binds it.
		/// </summary>
		static int FreePort() {
			using (var socket = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)) {
				socket.Bind(new IPEndPoint(IPAddress.Loopback, 0));
				return ((IPEndPoint)socket.LocalEndPoint).Port;
			}
		}

		[Fact]
		public void CallsGoToTheSdkObjectAndItsCallbacksComeBackAsEvents() {
			using (var agent = new AxUserAgent()) {
				var events = new List<string>();
				// Recording sender == agent checks that the wrapper, not the inner object, is the
				// sender; it shows as "True" in the line.
				agent.OnRegistered += (sender, e) => events.Add(Line("OnRegistered", sender == agent));
				agent.OnRegistrationFailed += (sender, e) => events.Add(Line("OnRegistrationFailed", e.code, e.reason));
				agent.AddTransport(Transport.Udp, FreePort());
				// Startup comes after AddTransport and names the same UDP transport. FindPort
				// looks between 3000 and 7000 for two consecutive free ports for RTP.
				agent.Startup(agent.FindPort(3000, 7000, PortType.Rtp, 2), Transport.Udp, "", "");

				agent.Registrator.Register("registrar.test", "alice", "secret", "Alice");
				// PumpUntil gives up after about five seconds, so a missing event fails the assert
				// below instead of hanging the test.
				PumpUntil(() => events.Count == 1);
				Assert.Equal(new[] { "OnRegistered True" }, events);

				// An empty user ID is reported through OnRegistrationFailed rather than thrown, as
				// "OnRegistrationFailed 400 empty user ID".
				agent.Registrator.Register("registrar.test", "", "secret", "Alice");
				PumpUntil(() => events.Count == 2);
				Assert.Equal("OnRegistrationFailed 400 empty user ID", events[1]);

				agent.Shutdown();
				// After Shutdown the agent is no longer started, so the call throws and the reason
				// is read back from LastError.
				Assert.Throws<COMException>(() => agent.Registrator.Unregister());
				Assert.Equal("the user agent is not started", agent.LastError);
			}
		}

		[Fact]
		public void TheMulticasterHandsEachCallbackToItsOwnEventWithTheFieldsInOrder() {
			using (var agent = new AxUserAgent()) {
				var seen = new List<string>();
				// Handlers for events without fields call Line with no values, which gives
				// "OnRegistered " with a trailing space, as Expected has it.
				agent.OnRegistered += (s, e) => seen.Add(Line("OnRegistered"));
				agent.OnRegistrationFailed += (s, e) => seen.Add(Line("OnRegistrationFailed", e.code, e.reason));
				agent.OnUnregistered += (s, e) => seen.Add(Line("OnUnregistered"));
				agent.OnMessageSent += (s, e) => seen.Add(Line("OnMessageSent", e.toUri, e.body));
				agent.OnMessageFailed += (s, e) => seen.Add(Line("OnMessageFailed", e.toUri, e.body, e.status, e.reason));
				agent.OnMessageReceived += (s, e) => seen.Add(Line("OnMessageReceived", e.fromUri, e.toUri, e.contact, e.mimeType, e.body));
				agent.OnTypingIndication += (s, e) => seen.Add(Line("OnTypingIndication", e.fromUri, e.toUri, e.contact, e.isTyping));
				agent.OnConnected += (s, e) => seen.Add(Line("OnConnected", e.callId, e.remoteUri, e.contact));
				agent.OnTerminated += (s, e) => seen.Add(Line("OnTerminated", e.callId, e.remoteUri, e.contact, e.code, e.statusText));
				agent.OnIncomingCall += (s, e) => seen.Add(Line("OnIncomingCall", e.callId, e.remoteUri, e.toUri, e.contact));
				agent.OnIncomingCallRingingStart += (s, e) => seen.Add(Line("OnIncomingCallRingingStart", e.callId, e.remoteUri, e.contact));
				agent.OnIncomingCallRingingStop += (s, e) => seen.Add(Line("OnIncomingCallRingingStop", e.callId, e.remoteUri, e.contact));
				agent.OnDtmf += (s, e) => seen.Add(Line("OnDtmf", e.callId, e.remoteUri, e.contact, e.dtmf));
				agent.OnCallTransferStatus += (s, e) => seen.Add(Line("OnCallTransferStatus", e.callId, e.statusCode, e.statusText));
				agent.OnPlayWaveDone += (s, e) => seen.Add(Line("OnPlayWaveDone", e.callId));
				agent.OnVoiceMailMsg += (s, e) => seen.Add(Line("OnVoiceMailMsg", e.callId));
				agent.OnRxRequest += (s, e) => seen.Add(Line("OnRxRequest", e.remoteHost, e.remotePort, e.message));
				agent.OnRxResponse += (s, e) => seen.Add(Line("OnRxResponse", e.remoteHost, e.remotePort, e.message));
				agent.OnTxRequest += (s, e) => seen.Add(Line("OnTxRequest", e.remoteHost, e.remotePort, e.message));
				agent.OnTxResponse += (s, e) => seen.Add(Line("OnTxResponse", e.remoteHost, e.remotePort, e.message));
				agent.OnHold += (s, e) => seen.Add(Line("OnHold", e.callId, e.byRemote));
				agent.OnMediaActivation += (s, e) => seen.Add(Line("OnMediaActivation", e.callId, e.active));

				// This needs no started agent. CallEach makes all 22 callbacks on the multicaster
				// directly, and each handler above logs its fields in Expected's order.
				CallEach(new AxUserAgentEventMulticaster(agent));

				Assert.Equal(Expected, seen);
			}
		}
	}
}
