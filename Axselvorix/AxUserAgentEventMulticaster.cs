/*
 * Relays notifications arriving through the selvorix._IUserAgentEvents interface to an
 * AxUserAgent. Each interface method wraps its arguments in a matching event-args object and
 * passes it to the parent's corresponding RaiseOnOn method, with the parent as sender. Methods
 * that take no arguments use a plain EventArgs instead. The parent reference set at construction
 * is the only state, so one instance serves exactly one AxUserAgent and must exist before any
 * notification is delivered.
 */
namespace Axselvorix
{
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// ClassInterfaceType.None stops interop from generating a class interface, so outside callers
    /// reach this object only through _IUserAgentEvents. Method names and signatures must therefore
    /// keep matching that interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxUserAgentEventMulticaster : selvorix._IUserAgentEvents
    {
        
        /// <summary>
        /// Receives every relayed event and is also the sender that subscribers see.
        /// </summary>
        private AxUserAgent parent;
        
        /// <summary>
        /// The parent is not checked for null; a null parent makes any handler throw
        /// NullReferenceException when it is called.
        /// </summary>
        public AxUserAgentEventMulticaster(AxUserAgent parent)
        {
            this.parent = parent;
        }
        
        public virtual void OnRegistered()
        {
	        // A fresh EventArgs is created on each call rather than shared between calls.
	        System.EventArgs e = new System.EventArgs();
            // Passing parent rather than this as sender means subscribers see the AxUserAgent,
            // never the multicaster.
            parent.RaiseOnOnRegistered(parent, e);
        }
        
        public virtual void OnRegistrationFailed(int code, string reason)
        {
	        // The arguments are copied positionally in interface order, so code comes first and
	        // reason second.
	        _IUserAgentEvents_OnRegistrationFailedEvent e = new _IUserAgentEvents_OnRegistrationFailedEvent(code, reason);
            parent.RaiseOnOnRegistrationFailed(parent, e);
        }
        
        public virtual void OnUnregistered()
        {
	        System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnUnregistered(parent, e);
        }
        
        public virtual void OnMessageSent(string toUri, string body)
        {
	        _IUserAgentEvents_OnMessageSentEvent e = new _IUserAgentEvents_OnMessageSentEvent(toUri, body);
            parent.RaiseOnOnMessageSent(parent, e);
        }

        /// <summary>
        /// A failed message carries the same toUri and body as OnMessageSent, plus the numeric
        /// status and its reason text.
        /// </summary>
        public virtual void OnMessageFailed(string toUri, string body, int status, string reason)
        {
	        _IUserAgentEvents_OnMessageFailedEvent e = new _IUserAgentEvents_OnMessageFailedEvent(toUri, body, status, reason);
            parent.RaiseOnOnMessageFailed(parent, e);
        }

        /// <summary>
        /// All five values are strings, so swapping fromUri and toUri here would still compile but
        /// would hand subscribers the addresses reversed.
        /// </summary>
        public virtual void OnMessageReceived(string fromUri, string toUri, string contact, string mimeType, string body)
        {
	        _IUserAgentEvents_OnMessageReceivedEvent e = new _IUserAgentEvents_OnMessageReceivedEvent(fromUri, toUri, contact, mimeType, body);
            parent.RaiseOnOnMessageReceived(parent, e);
        }

        public virtual void OnTypingIndication(string fromUri, string toUri, string contact, bool isTyping)
        {
	        _IUserAgentEvents_OnTypingIndicationEvent e = new _IUserAgentEvents_OnTypingIndicationEvent(fromUri, toUri, contact, isTyping);
            parent.RaiseOnOnTypingIndication(parent, e);
        }

        /// <summary>
        /// callId is passed through unchanged here and in every other call-related handler below,
        /// so events for the same call carry the same number.
        /// </summary>
        public virtual void OnConnected(int callId, string remoteUri, string contact)
        {
	        _IUserAgentEvents_OnConnectedEvent e = new _IUserAgentEvents_OnConnectedEvent(callId, remoteUri, contact);
            parent.RaiseOnOnConnected(parent, e);
        }
        
        /// <summary>
        /// code and statusText are forwarded as received; no mapping or validation is applied.
        /// </summary>
        public virtual void OnTerminated(int callId, string remoteUri, string contact, int code, string statusText)
        {
	        _IUserAgentEvents_OnTerminatedEvent e = new _IUserAgentEvents_OnTerminatedEvent(callId, remoteUri, contact, code, statusText);
            parent.RaiseOnOnTerminated(parent, e);
        }
        
        public virtual void OnIncomingCall(int callId, string remoteUri, string toUri, string contact)
        {
	        _IUserAgentEvents_OnIncomingCallEvent e = new _IUserAgentEvents_OnIncomingCallEvent(callId, remoteUri, toUri, contact);
            parent.RaiseOnOnIncomingCall(parent, e);
        }
        
        public virtual void OnIncomingCallRingingStart(int callId, string remoteUri, string contact)
        {
	        _IUserAgentEvents_OnIncomingCallRingingStartEvent e = new _IUserAgentEvents_OnIncomingCallRingingStartEvent(callId, remoteUri, contact);
            parent.RaiseOnOnIncomingCallRingingStart(parent, e);
        }
        
        public virtual void OnIncomingCallRingingStop(int callId, string remoteUri, string contact)
        {
	        _IUserAgentEvents_OnIncomingCallRingingStopEvent e = new _IUserAgentEvents_OnIncomingCallRingingStopEvent(callId, remoteUri, contact);
            parent.RaiseOnOnIncomingCallRingingStop(parent, e);
        }
        
        public virtual void OnDtmf(int callId, string remoteUri, string contact, string dtmf)
        {
	        _IUserAgentEvents_OnDtmfEvent e = new _IUserAgentEvents_OnDtmfEvent(callId, remoteUri, contact, dtmf);
            parent.RaiseOnOnDtmf(parent, e);
        }
        
        /// <summary>
        /// The transfer outcome is reported with its own statusCode and statusText, separate from
        /// OnTerminated.
        /// </summary>
        public virtual void OnCallTransferStatus(int callId, int statusCode, string statusText)
        {
	        _IUserAgentEvents_OnCallTransferStatusEvent e = new _IUserAgentEvents_OnCallTransferStatusEvent(callId, statusCode, statusText);
            parent.RaiseOnOnCallTransferStatus(parent, e);
        }
        
        /// <summary>
        /// Only callId is forwarded; the event carries no other data.
        /// </summary>
        public virtual void OnPlayWaveDone(int callId)
        {
	        _IUserAgentEvents_OnPlayWaveDoneEvent e = new _IUserAgentEvents_OnPlayWaveDoneEvent(callId);
            parent.RaiseOnOnPlayWaveDone(parent, e);
        }
        
        public virtual void OnVoiceMailMsg(int callId)
        {
	        _IUserAgentEvents_OnVoiceMailMsgEvent e = new _IUserAgentEvents_OnVoiceMailMsgEvent(callId);
            parent.RaiseOnOnVoiceMailMsg(parent, e);
        }
        
        /// <summary>
        /// OnRxRequest, OnRxResponse, OnTxRequest and OnTxResponse share the (remoteHost,
        /// remotePort, message) shape, but each builds its own event type and calls its own raise
        /// method.
        /// </summary>
        public virtual void OnRxRequest(string remoteHost, int remotePort, string message)
        {
	        _IUserAgentEvents_OnRxRequestEvent e = new _IUserAgentEvents_OnRxRequestEvent(remoteHost, remotePort, message);
            parent.RaiseOnOnRxRequest(parent, e);
        }
        
        public virtual void OnRxResponse(string remoteHost, int remotePort, string message)
        {
	        _IUserAgentEvents_OnRxResponseEvent e = new _IUserAgentEvents_OnRxResponseEvent(remoteHost, remotePort, message);
            parent.RaiseOnOnRxResponse(parent, e);
        }
        
        public virtual void OnTxRequest(string remoteHost, int remotePort, string message)
        {
	        _IUserAgentEvents_OnTxRequestEvent e = new _IUserAgentEvents_OnTxRequestEvent(remoteHost, remotePort, message);
            parent.RaiseOnOnTxRequest(parent, e);
        }
        
        public virtual void OnTxResponse(string remoteHost, int remotePort, string message)
        {
	        _IUserAgentEvents_OnTxResponseEvent e = new _IUserAgentEvents_OnTxResponseEvent(remoteHost, remotePort, message);
            parent.RaiseOnOnTxResponse(parent, e);
        }
        
        /// <summary>
        /// byRemote is forwarded unchanged as received.
        /// </summary>
        public virtual void OnHold(int callId, bool byRemote)
        {
	        _IUserAgentEvents_OnHoldEvent e = new _IUserAgentEvents_OnHoldEvent(callId, byRemote);
            parent.RaiseOnOnHold(parent, e);
        }
        
        /// <summary>
        /// The active flag is forwarded as is; the handler keeps no record of its previous value.
        /// </summary>
        public virtual void OnMediaActivation(int callId, bool active)
        {
	        _IUserAgentEvents_OnMediaActivationEvent e = new _IUserAgentEvents_OnMediaActivationEvent(callId, active);
            parent.RaiseOnOnMediaActivation(parent, e);
        }
    }
}
