using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using selvorix;
using Xunit;

// Windows Forms under Mono wants one thread at a time pumping its messages.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Selvorix.Tests {
	/// <summary>
	/// Calls every callback of _IUserAgentEvents once with values of its own, and lists the lines
	/// that a receiver records for them, so a swapped field or event shows.
	/// </summary>
	static class Callbacks {
		public static string Line(string name, params object[] values) {
			return name + " " + string.Join(" ", values);
		}

		/// <summary>
		/// Runs the thread's message loop until done, or for five seconds at the most.
		/// </summary>
		public static void PumpUntil(Func<bool> done) {
			for (int i = 0; i < 250 && !done(); i++) {
				Application.DoEvents();
				Thread.Sleep(20);
			}
		}

		public static void CallEach(_IUserAgentEvents sink) {
			sink.OnRegistered();
			sink.OnRegistrationFailed(1, "reason1");
			sink.OnUnregistered();
			sink.OnMessageSent("to2", "body2");
			sink.OnMessageFailed("to3", "body3", 3, "reason3");
			sink.OnMessageReceived("from4", "to4", "contact4", "mime4", "body4");
			sink.OnTypingIndication("from5", "to5", "contact5", true);
			sink.OnConnected(6, "remote6", "contact6");
			sink.OnTerminated(7, "remote7", "contact7", 70, "status7");
			sink.OnIncomingCall(8, "remote8", "to8", "contact8");
			sink.OnIncomingCallRingingStart(9, "remote9", "contact9");
			sink.OnIncomingCallRingingStop(10, "remote10", "contact10");
			sink.OnDtmf(11, "remote11", "contact11", "#");
			sink.OnCallTransferStatus(12, 120, "status12");
			sink.OnPlayWaveDone(13);
			sink.OnVoiceMailMsg(14);
			sink.OnRxRequest("host15", 15, "message15");
			sink.OnRxResponse("host16", 16, "message16");
			sink.OnTxRequest("host17", 17, "message17");
			sink.OnTxResponse("host18", 18, "message18");
			sink.OnHold(19, true);
			sink.OnMediaActivation(20, false);
		}

		public static readonly IList<string> Expected = new[] {
			"OnRegistered ",
			"OnRegistrationFailed 1 reason1",
			"OnUnregistered ",
			"OnMessageSent to2 body2",
			"OnMessageFailed to3 body3 3 reason3",
			"OnMessageReceived from4 to4 contact4 mime4 body4",
			"OnTypingIndication from5 to5 contact5 True",
			"OnConnected 6 remote6 contact6",
			"OnTerminated 7 remote7 contact7 70 status7",
			"OnIncomingCall 8 remote8 to8 contact8",
			"OnIncomingCallRingingStart 9 remote9 contact9",
			"OnIncomingCallRingingStop 10 remote10 contact10",
			"OnDtmf 11 remote11 contact11 #",
			"OnCallTransferStatus 12 120 status12",
			"OnPlayWaveDone 13",
			"OnVoiceMailMsg 14",
			"OnRxRequest host15 15 message15",
			"OnRxResponse host16 16 message16",
			"OnTxRequest host17 17 message17",
			"OnTxResponse host18 18 message18",
			"OnHold 19 True",
			"OnMediaActivation 20 False",
		};
	}
}
