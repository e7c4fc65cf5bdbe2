/*
 * Defines payload classes and matching handler delegates for notifications about registration,
 * messaging, typing, calls, ringing, digits, transfers, playback, voice mail, raw request and
 * response traffic, hold and media. Each payload class is a plain holder: its constructor copies
 * every argument into the public field of the same name with no checks. Null strings and any
 * integer values therefore pass through unchanged, and fields stay writable afterwards. Each
 * delegate pairs one payload class with an object sender. Nothing here raises or subscribes to
 * these notifications.
 */
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Windows.Forms;

namespace Axselvorix {
	#region event argument classes
	/// <summary>
	/// Carries a numeric code and a text reason together. Neither is validated, so handlers cannot
	/// rely on reason being non-null or on code falling in any range.
	/// </summary>
	public class _IUserAgentEvents_OnRegistrationFailedEvent {

		public int code;

		public string reason;

		public _IUserAgentEvents_OnRegistrationFailedEvent(
								int code,
								string reason) {
				this.code = code;
				this.reason = reason;
		}
	}

	/// <summary>
	/// Both fields keep the exact references passed in, so a handler reading body gets whatever
	/// string the sender supplied, null included.
	/// </summary>
	public class _IUserAgentEvents_OnMessageSentEvent {

		public string toUri;

		public string body;

		public _IUserAgentEvents_OnMessageSentEvent(
								string toUri,
								string body) {
				this.toUri = toUri;
				this.body = body;
		}
	}

	/// <summary>
	/// Unlike the sent payload, this one adds an integer status beside the text reason, so handlers
	/// can branch on the number instead of parsing text.
	/// </summary>
	public class _IUserAgentEvents_OnMessageFailedEvent {

		public string toUri;

		public string body;

		public int status;

		public string reason;

		public _IUserAgentEvents_OnMessageFailedEvent(
								string toUri,
								string body,
								int status,
								string reason) {
				this.toUri = toUri;
				this.body = body;
				this.status = status;
				this.reason = reason;
		}
	}

	/// <summary>
	/// mimeType is stored as given, and nothing here relates it to body. Interpreting body
	/// according to its type is left entirely to handlers.
	/// </summary>
	public class _IUserAgentEvents_OnMessageReceivedEvent {

		public string fromUri;

		public string toUri;

		public string contact;

		public string mimeType;

		public string body;

		public _IUserAgentEvents_OnMessageReceivedEvent(
								string fromUri,
								string toUri,
								string contact,
								string mimeType,
								string body) {
				this.fromUri = fromUri;
				this.toUri = toUri;
				this.contact = contact;
				this.mimeType = mimeType;
				this.body = body;
		}
	}

	/// <summary>
	/// isTyping is the only state field, so both starting and stopping typing arrive through the
	/// same delegate, distinguished by true or false.
	/// </summary>
	public class _IUserAgentEvents_OnTypingIndicationEvent {

		public string fromUri;

		public string toUri;

		public string contact;

		public bool isTyping;

		public _IUserAgentEvents_OnTypingIndicationEvent(
								string fromUri,
								string toUri,
								string contact,
								bool isTyping) {
				this.fromUri = fromUri;
				this.toUri = toUri;
				this.contact = contact;
				this.isTyping = isTyping;
		}
	}

	/// <summary>
	/// The terminated, incoming, ringing, digit, transfer, playback, voice mail, hold and media
	/// payloads also carry an int callId. Handlers can use it to tie separate notifications to one
	/// call.
	/// </summary>
	public class _IUserAgentEvents_OnConnectedEvent {

		public int callId;

		public string remoteUri;

		public string contact;

		public _IUserAgentEvents_OnConnectedEvent(
								int callId,
								string remoteUri,
								string contact) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.contact = contact;
		}
	}

	public class _IUserAgentEvents_OnTerminatedEvent {

		public int callId;

		public string remoteUri;

		public string contact;

		public int code;

		public string statusText;

		/// <summary>
		/// code and statusText are stored raw. For example, a code of 0 with a null statusText is
		/// accepted without complaint.
		/// </summary>
		public _IUserAgentEvents_OnTerminatedEvent(
								int callId,
								string remoteUri,
								string contact,
								int code,
								string statusText) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.contact = contact;
				this.code = code;
				this.statusText = statusText;
		}
	}

	/// <summary>
	/// Unlike the ringing start and stop payloads, this one also carries toUri alongside remoteUri
	/// and contact.
	/// </summary>
	public class _IUserAgentEvents_OnIncomingCallEvent {

		public int callId;

		public string remoteUri;

		public string toUri;

		public string contact;

		public _IUserAgentEvents_OnIncomingCallEvent(
								int callId,
								string remoteUri,
								string toUri,
								string contact) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.toUri = toUri;
				this.contact = contact;
		}
	}

	/// <summary>
	/// Ringing start and stop have identical fields but are distinct types. A handler written for
	/// one fits the other only if its delegate type matches.
	/// </summary>
	public class _IUserAgentEvents_OnIncomingCallRingingStartEvent {

		public int callId;

		public string remoteUri;

		public string contact;

		public _IUserAgentEvents_OnIncomingCallRingingStartEvent(
								int callId,
								string remoteUri,
								string contact) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.contact = contact;
		}
	}

	public class _IUserAgentEvents_OnIncomingCallRingingStopEvent {

		public int callId;

		public string remoteUri;

		public string contact;

		public _IUserAgentEvents_OnIncomingCallRingingStopEvent(
								int callId,
								string remoteUri,
								string contact) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.contact = contact;
		}
	}

	public class _IUserAgentEvents_OnDtmfEvent {

		public int callId;

		public string remoteUri;

		public string contact;

		/// <summary>
		/// dtmf is a string rather than a single char, so it may hold several symbols or be empty.
		/// Nothing here limits its content.
		/// </summary>
		public string dtmf;

		public _IUserAgentEvents_OnDtmfEvent(
								int callId,
								string remoteUri,
								string contact,
								string dtmf) {
				this.callId = callId;
				this.remoteUri = remoteUri;
				this.contact = contact;
				this.dtmf = dtmf;
		}
	}

	/// <summary>
	/// Holds no URI, only the call id plus a numeric status and its text. A handler must already
	/// know which call the id refers to.
	/// </summary>
	public class _IUserAgentEvents_OnCallTransferStatusEvent {

		public int callId;

		public int statusCode;

		public string statusText;

		public _IUserAgentEvents_OnCallTransferStatusEvent(
								int callId,
								int statusCode,
								string statusText) {
				this.callId = callId;
				this.statusCode = statusCode;
				this.statusText = statusText;
		}
	}

	public class _IUserAgentEvents_OnPlayWaveDoneEvent {

		public int callId;

		/// <summary>
		/// The call id is the whole payload, so the notification signals only that playback ended
		/// for that call.
		/// </summary>
		public _IUserAgentEvents_OnPlayWaveDoneEvent(int callId) {
				this.callId = callId;
		}
	}

	public class _IUserAgentEvents_OnVoiceMailMsgEvent {

		public int callId;

		/// <summary>
		/// As with playback completion, only the call id is carried, and no message content or
		/// count travels with it.
		/// </summary>
		public _IUserAgentEvents_OnVoiceMailMsgEvent(int callId) {
				this.callId = callId;
		}
	}

	/// <summary>
	/// The received and sent request and response payloads share one field layout but are four
	/// distinct types. remotePort is a plain int, so a negative value or one above 65535 is not
	/// rejected here.
	/// </summary>
	public class _IUserAgentEvents_OnRxRequestEvent {

		public string remoteHost;

		public int remotePort;

		public string message;

		public _IUserAgentEvents_OnRxRequestEvent(
								string remoteHost,
								int remotePort,
								string message) {
				this.remoteHost = remoteHost;
				this.remotePort = remotePort;
				this.message = message;
		}
	}

	public class _IUserAgentEvents_OnRxResponseEvent {

		public string remoteHost;

		public int remotePort;

		public string message;

		public _IUserAgentEvents_OnRxResponseEvent(
								string remoteHost,
								int remotePort,
								string message) {
				this.remoteHost = remoteHost;
				this.remotePort = remotePort;
				this.message = message;
		}
	}

	public class _IUserAgentEvents_OnTxRequestEvent {

		public string remoteHost;

		public int remotePort;

		public string message;

		public _IUserAgentEvents_OnTxRequestEvent(
								string remoteHost,
								int remotePort,
								string message) {
				this.remoteHost = remoteHost;
				this.remotePort = remotePort;
				this.message = message;
		}
	}

	public class _IUserAgentEvents_OnTxResponseEvent {

		public string remoteHost;

		public int remotePort;

		public string message;

		public _IUserAgentEvents_OnTxResponseEvent(
								string remoteHost,
								int remotePort,
								string message) {
				this.remoteHost = remoteHost;
				this.remotePort = remotePort;
				this.message = message;
		}
	}

	public class _IUserAgentEvents_OnHoldEvent {

		public int callId;

		/// <summary>
		/// byRemote records whether the other side initiated the hold. No field says whether the
		/// hold is starting or ending.
		/// </summary>
		public bool byRemote;

		public _IUserAgentEvents_OnHoldEvent(
								int callId,
								bool byRemote) {
				this.callId = callId;
				this.byRemote = byRemote;
		}
	}

	public class _IUserAgentEvents_OnMediaActivationEvent {

		public int callId;

		/// <summary>
		/// One bool covers both transitions, so handlers see activation and deactivation through
		/// the same delegate.
		/// </summary>
		public bool active;

		public _IUserAgentEvents_OnMediaActivationEvent(
								int callId,
								bool active) {
				this.callId = callId;
				this.active = active;
		}
	}
	#endregion

	#region event delegates
	/// <summary>
	/// Every delegate here returns void, so a handler cannot pass a result back through the call. A
	/// multicast invocation simply runs each attached handler in turn.
	/// </summary>
	public delegate void _IUserAgentEvents_OnRegistrationFailedEventHandler(object sender, _IUserAgentEvents_OnRegistrationFailedEvent e);

	public delegate void _IUserAgentEvents_OnMessageSentEventHandler(object sender, _IUserAgentEvents_OnMessageSentEvent e);

	public delegate void _IUserAgentEvents_OnMessageFailedEventHandler(object sender, _IUserAgentEvents_OnMessageFailedEvent e);

	public delegate void _IUserAgentEvents_OnMessageReceivedEventHandler(object sender, _IUserAgentEvents_OnMessageReceivedEvent e);

	public delegate void _IUserAgentEvents_OnTypingIndicationEventHandler(object sender, _IUserAgentEvents_OnTypingIndicationEvent e);

	public delegate void _IUserAgentEvents_OnConnectedEventHandler(object sender, _IUserAgentEvents_OnConnectedEvent e);

	public delegate void _IUserAgentEvents_OnTerminatedEventHandler(object sender, _IUserAgentEvents_OnTerminatedEvent e);

	public delegate void _IUserAgentEvents_OnIncomingCallEventHandler(object sender, _IUserAgentEvents_OnIncomingCallEvent e);

	public delegate void _IUserAgentEvents_OnIncomingCallRingingStartEventHandler(object sender, _IUserAgentEvents_OnIncomingCallRingingStartEvent e);

	public delegate void _IUserAgentEvents_OnIncomingCallRingingStopEventHandler(object sender, _IUserAgentEvents_OnIncomingCallRingingStopEvent e);

	public delegate void _IUserAgentEvents_OnDtmfEventHandler(object sender, _IUserAgentEvents_OnDtmfEvent e);

	public delegate void _IUserAgentEvents_OnCallTransferStatusEventHandler(object sender, _IUserAgentEvents_OnCallTransferStatusEvent e);

	public delegate void _IUserAgentEvents_OnPlayWaveDoneEventHandler(object sender, _IUserAgentEvents_OnPlayWaveDoneEvent e);

	public delegate void _IUserAgentEvents_OnVoiceMailMsgEventHandler(object sender, _IUserAgentEvents_OnVoiceMailMsgEvent e);

	public delegate void _IUserAgentEvents_OnRxRequestEventHandler(object sender, _IUserAgentEvents_OnRxRequestEvent e);

	public delegate void _IUserAgentEvents_OnRxResponseEventHandler(object sender, _IUserAgentEvents_OnRxResponseEvent e);

	public delegate void _IUserAgentEvents_OnTxRequestEventHandler(object sender, _IUserAgentEvents_OnTxRequestEvent e);

	public delegate void _IUserAgentEvents_OnTxResponseEventHandler(object sender, _IUserAgentEvents_OnTxResponseEvent e);

	public delegate void _IUserAgentEvents_OnHoldEventHandler(object sender, _IUserAgentEvents_OnHoldEvent e);

	/// <summary>
	/// Like the others, sender is typed as object, so a handler must cast it to reach the source's
	/// members.
	/// </summary>
	public delegate void _IUserAgentEvents_OnMediaActivationEventHandler(object sender, _IUserAgentEvents_OnMediaActivationEvent e);

	#endregion
}
