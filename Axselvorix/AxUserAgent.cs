/*
 * Keeps one SDK object per control: it is created and subscribed to its event interface when the
 * control is built, and unsubscribed when the control is disposed. The forwarding properties and
 * methods keep no state of their own and go to that object on every call. Events travel the other
 * way. A sink built around this control receives the SDK's callbacks, and the internal RaiseOn
 * methods let code elsewhere in this assembly fire the matching public events.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices.ComTypes;
using Microsoft.VisualBasic;
using System.Windows.Forms;

namespace Axselvorix {
	/// <summary>
	/// The SDK's UserAgent as a Windows Forms control. It creates the SDK object by its ProgId, as
	/// COM does from the registry, hands each call to it, and raises each of its callbacks as a
	/// .NET event through an AxUserAgentEventMulticaster advised on the object's connection point.
	/// It derives from Control rather than AxHost, since Mono's AxHost cannot host a control.
	/// </summary>
	public class AxUserAgent : Control, ISupportInitialize {

		/// <summary>
		/// The SDK object, assigned once in the constructor; every forwarding member and GetOcx use
		/// this same instance.
		/// </summary>
		private selvorix.UserAgent ocx;

		/// <summary>
		/// The source of the SDK's events, found by the event interface's IID. It is set to null
		/// after Unadvise, so a second Dispose does not unadvise again.
		/// </summary>
		private IConnectionPoint connectionPoint;

		/// <summary>
		/// Token returned by Advise to identify this subscription; Unadvise needs the same value to
		/// detach it.
		/// </summary>
		private int cookie;

		public AxUserAgent() {
			// If the ProgId cannot be resolved or the object cannot be created, CreateObject
			// throws and no control is built.
			ocx = (selvorix.UserAgent)Interaction.CreateObject("selvorix.UserAgent");
			// The IID comes from the Guid attribute on the interop event interface, so it must
			// match the event interface the SDK object publishes, or the lookup fails.
			Guid iid = typeof(selvorix._IUserAgentEvents).GUID;
			((IConnectionPointContainer)ocx).FindConnectionPoint(ref iid, out connectionPoint);
			// From here on, the connection point keeps a reference to the new sink, which is given
			// this control, until Unadvise runs in Dispose.
			connectionPoint.Advise(new AxUserAgentEventMulticaster(this), out cookie);
		}

		public AxHost.State OcxState { get; set; }

		/// <summary>
		/// Designer-generated code brackets property setup with BeginInit and EndInit. Both do
		/// nothing here, so each property takes effect as soon as it is set.
		/// </summary>
		public void BeginInit() {
		}

		public void EndInit() {
		}

		/// <summary>
		/// Returns the raw SDK object. Calls made through it bypass this control but still raise
		/// its events, since those arrive through the connection point.
		/// </summary>
		public object GetOcx() {
			return ocx;
		}

		/// <summary>
		/// Each of these properties reads the SDK object on every access and caches nothing, so a
		/// value such as LastError reflects the SDK at the moment it is read.
		/// </summary>
		public selvorix.CallMaker CallMaker { get { return ocx.CallMaker; } }

		public selvorix.Registrator Registrator { get { return ocx.Registrator; } }

		public selvorix.Messager Messager { get { return ocx.Messager; } }

		public selvorix.VoiceSettings VoiceSettings { get { return ocx.VoiceSettings; } }

		public string LastError { get { return ocx.LastError; } }

		/// <summary>
		/// These methods pass their arguments on unchanged. This class tracks no started or stopped
		/// state, so any required order of Startup, AddTransport and Shutdown is up to the SDK.
		/// </summary>
		public void AddTransport(selvorix.Transport transport, int port) {
			ocx.AddTransport(transport, port);
		}

		public int FindPort(int from, int to, selvorix.PortType type, int count) {
			return ocx.FindPort(from, to, type, count);
		}

		public void Startup(int rtpPort, selvorix.Transport transport, string outboundProxy, string stun) {
			ocx.Startup(rtpPort, transport, outboundProxy, stun);
		}

		public void Shutdown() {
			ocx.Shutdown();
		}

		/// <summary>
		/// Unadvise runs only on explicit disposal, where disposing is true; on the finalizer path
		/// the subscription is left as it is. The null check makes a repeated Dispose skip it.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing && connectionPoint != null) {
				connectionPoint.Unadvise(cookie);
				connectionPoint = null;
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Each event field stays null until a handler subscribes. Its RaiseOn method below checks
		/// for that first, so a callback with no subscribers is dropped.
		/// </summary>
		public event System.EventHandler OnRegistered;

		public event _IUserAgentEvents_OnRegistrationFailedEventHandler OnRegistrationFailed;

		public event System.EventHandler OnUnregistered;

		public event _IUserAgentEvents_OnMessageSentEventHandler OnMessageSent;

		public event _IUserAgentEvents_OnMessageFailedEventHandler OnMessageFailed;

		public event _IUserAgentEvents_OnMessageReceivedEventHandler OnMessageReceived;

		public event _IUserAgentEvents_OnTypingIndicationEventHandler OnTypingIndication;

		public event _IUserAgentEvents_OnConnectedEventHandler OnConnected;

		public event _IUserAgentEvents_OnTerminatedEventHandler OnTerminated;

		public event _IUserAgentEvents_OnIncomingCallEventHandler OnIncomingCall;

		public event _IUserAgentEvents_OnIncomingCallRingingStartEventHandler OnIncomingCallRingingStart;

		public event _IUserAgentEvents_OnIncomingCallRingingStopEventHandler OnIncomingCallRingingStop;

		public event _IUserAgentEvents_OnDtmfEventHandler OnDtmf;

		public event _IUserAgentEvents_OnCallTransferStatusEventHandler OnCallTransferStatus;

		public event _IUserAgentEvents_OnPlayWaveDoneEventHandler OnPlayWaveDone;

		public event _IUserAgentEvents_OnVoiceMailMsgEventHandler OnVoiceMailMsg;

		public event _IUserAgentEvents_OnRxRequestEventHandler OnRxRequest;

		public event _IUserAgentEvents_OnRxResponseEventHandler OnRxResponse;

		public event _IUserAgentEvents_OnTxRequestEventHandler OnTxRequest;

		public event _IUserAgentEvents_OnTxResponseEventHandler OnTxResponse;

		public event _IUserAgentEvents_OnHoldEventHandler OnHold;

		public event _IUserAgentEvents_OnMediaActivationEventHandler OnMediaActivation;

		/// <summary>
		/// Invokes every subscriber in the order they subscribed, passing sender and e through
		/// unchanged. An exception from a handler stops the remaining handlers and propagates to
		/// the caller.
		/// </summary>
		internal void RaiseOnOnRegistered(object sender, System.EventArgs e) {
			if (OnRegistered != null) OnRegistered(sender, e);
		}

		internal void RaiseOnOnRegistrationFailed(object sender, _IUserAgentEvents_OnRegistrationFailedEvent e) {
			if (OnRegistrationFailed != null) OnRegistrationFailed(sender, e);
		}

		internal void RaiseOnOnUnregistered(object sender, System.EventArgs e) {
			if (OnUnregistered != null) OnUnregistered(sender, e);
		}

		internal void RaiseOnOnMessageSent(object sender, _IUserAgentEvents_OnMessageSentEvent e) {
			if (OnMessageSent != null) OnMessageSent(sender, e);
		}

		internal void RaiseOnOnMessageFailed(object sender, _IUserAgentEvents_OnMessageFailedEvent e) {
			if (OnMessageFailed != null) OnMessageFailed(sender, e);
		}

		internal void RaiseOnOnMessageReceived(object sender, _IUserAgentEvents_OnMessageReceivedEvent e) {
			if (OnMessageReceived != null) OnMessageReceived(sender, e);
		}

		internal void RaiseOnOnTypingIndication(object sender, _IUserAgentEvents_OnTypingIndicationEvent e) {
			if (OnTypingIndication != null) OnTypingIndication(sender, e);
		}

		internal void RaiseOnOnConnected(object sender, _IUserAgentEvents_OnConnectedEvent e) {
			if (OnConnected != null) OnConnected(sender, e);
		}

		internal void RaiseOnOnTerminated(object sender, _IUserAgentEvents_OnTerminatedEvent e) {
			if (OnTerminated != null) OnTerminated(sender, e);
		}

		internal void RaiseOnOnIncomingCall(object sender, _IUserAgentEvents_OnIncomingCallEvent e) {
			if (OnIncomingCall != null) OnIncomingCall(sender, e);
		}

		internal void RaiseOnOnIncomingCallRingingStart(object sender, _IUserAgentEvents_OnIncomingCallRingingStartEvent e) {
			if (OnIncomingCallRingingStart != null) OnIncomingCallRingingStart(sender, e);
		}

		internal void RaiseOnOnIncomingCallRingingStop(object sender, _IUserAgentEvents_OnIncomingCallRingingStopEvent e) {
			if (OnIncomingCallRingingStop != null) OnIncomingCallRingingStop(sender, e);
		}

		internal void RaiseOnOnDtmf(object sender, _IUserAgentEvents_OnDtmfEvent e) {
			if (OnDtmf != null) OnDtmf(sender, e);
		}

		internal void RaiseOnOnCallTransferStatus(object sender, _IUserAgentEvents_OnCallTransferStatusEvent e) {
			if (OnCallTransferStatus != null) OnCallTransferStatus(sender, e);
		}

		internal void RaiseOnOnPlayWaveDone(object sender, _IUserAgentEvents_OnPlayWaveDoneEvent e) {
			if (OnPlayWaveDone != null) OnPlayWaveDone(sender, e);
		}

		internal void RaiseOnOnVoiceMailMsg(object sender, _IUserAgentEvents_OnVoiceMailMsgEvent e) {
			if (OnVoiceMailMsg != null) OnVoiceMailMsg(sender, e);
		}

		internal void RaiseOnOnRxRequest(object sender, _IUserAgentEvents_OnRxRequestEvent e) {
			if (OnRxRequest != null) OnRxRequest(sender, e);
		}

		internal void RaiseOnOnRxResponse(object sender, _IUserAgentEvents_OnRxResponseEvent e) {
			if (OnRxResponse != null) OnRxResponse(sender, e);
		}

		internal void RaiseOnOnTxRequest(object sender, _IUserAgentEvents_OnTxRequestEvent e) {
			if (OnTxRequest != null) OnTxRequest(sender, e);
		}

		internal void RaiseOnOnTxResponse(object sender, _IUserAgentEvents_OnTxResponseEvent e) {
			if (OnTxResponse != null) OnTxResponse(sender, e);
		}

		internal void RaiseOnOnHold(object sender, _IUserAgentEvents_OnHoldEvent e) {
			if (OnHold != null) OnHold(sender, e);
		}

		internal void RaiseOnOnMediaActivation(object sender, _IUserAgentEvents_OnMediaActivationEvent e) {
			if (OnMediaActivation != null) OnMediaActivation(sender, e);
		}
	}
}
