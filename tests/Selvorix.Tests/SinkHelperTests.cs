/*
 * Tests _IUserAgentEvents_SinkHelper, which hands each _IUserAgentEvents callback to the delegate
 * stored in its matching m_…Delegate field. One test fills every field with a recorder, makes all
 * callbacks through Callbacks.CallEach and compares the lines with Callbacks.Expected. The other
 * checks that callbacks on a helper with no delegates set are dropped without an exception.
 */
using System.Collections.Generic;
using selvorix;
using Xunit;
using static Selvorix.Tests.Callbacks;

namespace Selvorix.Tests {
	public class SinkHelperTests {
		[Fact]
		public void EachCallbackGoesToItsDelegateWithTheArgumentsInOrder() {
			var seen = new List<string>();
			var sink = new _IUserAgentEvents_SinkHelper();
			// The parameters a to e keep the callback's order. For example, OnTerminated(7,
			// "remote7", "contact7", 70, "status7") logs "OnTerminated 7 remote7 contact7 70
			// status7".
			sink.m_OnRegisteredDelegate = () => seen.Add(Line("OnRegistered"));
			sink.m_OnRegistrationFailedDelegate = (a, b) => seen.Add(Line("OnRegistrationFailed", a, b));
			sink.m_OnUnregisteredDelegate = () => seen.Add(Line("OnUnregistered"));
			sink.m_OnMessageSentDelegate = (a, b) => seen.Add(Line("OnMessageSent", a, b));
			sink.m_OnMessageFailedDelegate = (a, b, c, d) => seen.Add(Line("OnMessageFailed", a, b, c, d));
			sink.m_OnMessageReceivedDelegate = (a, b, c, d, e) => seen.Add(Line("OnMessageReceived", a, b, c, d, e));
			sink.m_OnTypingIndicationDelegate = (a, b, c, d) => seen.Add(Line("OnTypingIndication", a, b, c, d));
			sink.m_OnConnectedDelegate = (a, b, c) => seen.Add(Line("OnConnected", a, b, c));
			sink.m_OnTerminatedDelegate = (a, b, c, d, e) => seen.Add(Line("OnTerminated", a, b, c, d, e));
			sink.m_OnIncomingCallDelegate = (a, b, c, d) => seen.Add(Line("OnIncomingCall", a, b, c, d));
			sink.m_OnIncomingCallRingingStartDelegate = (a, b, c) => seen.Add(Line("OnIncomingCallRingingStart", a, b, c));
			sink.m_OnIncomingCallRingingStopDelegate = (a, b, c) => seen.Add(Line("OnIncomingCallRingingStop", a, b, c));
			sink.m_OnDtmfDelegate = (a, b, c, d) => seen.Add(Line("OnDtmf", a, b, c, d));
			sink.m_OnCallTransferStatusDelegate = (a, b, c) => seen.Add(Line("OnCallTransferStatus", a, b, c));
			sink.m_OnPlayWaveDoneDelegate = a => seen.Add(Line("OnPlayWaveDone", a));
			sink.m_OnVoiceMailMsgDelegate = a => seen.Add(Line("OnVoiceMailMsg", a));
			sink.m_OnRxRequestDelegate = (a, b, c) => seen.Add(Line("OnRxRequest", a, b, c));
			sink.m_OnRxResponseDelegate = (a, b, c) => seen.Add(Line("OnRxResponse", a, b, c));
			sink.m_OnTxRequestDelegate = (a, b, c) => seen.Add(Line("OnTxRequest", a, b, c));
			sink.m_OnTxResponseDelegate = (a, b, c) => seen.Add(Line("OnTxResponse", a, b, c));
			sink.m_OnHoldDelegate = (a, b) => seen.Add(Line("OnHold", a, b));
			sink.m_OnMediaActivationDelegate = (a, b) => seen.Add(Line("OnMediaActivation", a, b));

			CallEach(sink);

			Assert.Equal(Expected, seen);
		}

		[Fact]
		public void ACallbackWithoutDelegateIsDropped() {
			// The test passes as long as no callback throws; nothing is recorded, so there is
			// nothing to assert.
			CallEach(new _IUserAgentEvents_SinkHelper());
		}
	}
}
