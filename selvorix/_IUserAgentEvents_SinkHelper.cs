/*
 * Receives the _IUserAgentEvents callbacks and passes each one to a matching delegate field, so
 * managed code can handle them as ordinary .NET handlers. Each callback method checks its own
 * field. When the field holds a handler, the method invokes it with the same arguments in the same
 * order. When the field is null, the callback does nothing and returns. Only code in the same
 * assembly can run the internal constructor, so that code creates the sink and then assigns the
 * handlers it needs to the public fields before events arrive.
 */
namespace selvorix
{
    using System.Runtime.InteropServices;

    /// <summary>
    ///Sink helper is a server side object which manages connection points and custom marshalling
    ///</summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IUserAgentEvents_SinkHelper : _IUserAgentEvents
    {
        /// <summary>
        /// Starts at zero and is never read or changed inside this class, so any meaning it carries
        /// comes from code outside that writes it.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Each delegate field below backs exactly one callback method of the same name. Because
        /// delegates are multicast, one field can hold several handlers joined with +=, and all of
        /// them run in order when the callback fires.
        /// </summary>
        public _IUserAgentEvents_OnRegisteredEventHandler m_OnRegisteredDelegate;
        public _IUserAgentEvents_OnRegistrationFailedEventHandler m_OnRegistrationFailedDelegate;
        public _IUserAgentEvents_OnUnregisteredEventHandler m_OnUnregisteredDelegate;
        public _IUserAgentEvents_OnMessageSentEventHandler m_OnMessageSentDelegate;
        public _IUserAgentEvents_OnMessageFailedEventHandler m_OnMessageFailedDelegate;
        public _IUserAgentEvents_OnMessageReceivedEventHandler m_OnMessageReceivedDelegate;
        public _IUserAgentEvents_OnTypingIndicationEventHandler m_OnTypingIndicationDelegate;
        public _IUserAgentEvents_OnConnectedEventHandler m_OnConnectedDelegate;
        public _IUserAgentEvents_OnTerminatedEventHandler m_OnTerminatedDelegate;
        public _IUserAgentEvents_OnIncomingCallEventHandler m_OnIncomingCallDelegate;
        public _IUserAgentEvents_OnIncomingCallRingingStartEventHandler m_OnIncomingCallRingingStartDelegate;
        public _IUserAgentEvents_OnIncomingCallRingingStopEventHandler m_OnIncomingCallRingingStopDelegate;
        public _IUserAgentEvents_OnDtmfEventHandler m_OnDtmfDelegate;
        public _IUserAgentEvents_OnCallTransferStatusEventHandler m_OnCallTransferStatusDelegate;
        public _IUserAgentEvents_OnPlayWaveDoneEventHandler m_OnPlayWaveDoneDelegate;
        public _IUserAgentEvents_OnVoiceMailMsgEventHandler m_OnVoiceMailMsgDelegate;
        public _IUserAgentEvents_OnRxRequestEventHandler m_OnRxRequestDelegate;
        public _IUserAgentEvents_OnRxResponseEventHandler m_OnRxResponseDelegate;
        public _IUserAgentEvents_OnTxRequestEventHandler m_OnTxRequestDelegate;
        public _IUserAgentEvents_OnTxResponseEventHandler m_OnTxResponseDelegate;
        public _IUserAgentEvents_OnHoldEventHandler m_OnHoldDelegate;
        public _IUserAgentEvents_OnMediaActivationEventHandler m_OnMediaActivationDelegate;
        /// <summary>
        /// Every field is already zero or null by default, so these assignments only restate the
        /// starting state: no handler is attached and every callback is a no-op until a field is
        /// set.
        /// </summary>
        internal _IUserAgentEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnRegisteredDelegate = null;
            m_OnRegistrationFailedDelegate = null;
            m_OnUnregisteredDelegate = null;
            m_OnMessageSentDelegate = null;
            m_OnMessageFailedDelegate = null;
            m_OnMessageReceivedDelegate = null;
            m_OnTypingIndicationDelegate = null;
            m_OnConnectedDelegate = null;
            m_OnTerminatedDelegate = null;
            m_OnIncomingCallDelegate = null;
            m_OnIncomingCallRingingStartDelegate = null;
            m_OnIncomingCallRingingStopDelegate = null;
            m_OnDtmfDelegate = null;
            m_OnCallTransferStatusDelegate = null;
            m_OnPlayWaveDoneDelegate = null;
            m_OnVoiceMailMsgDelegate = null;
            m_OnRxRequestDelegate = null;
            m_OnRxResponseDelegate = null;
            m_OnTxRequestDelegate = null;
            m_OnTxResponseDelegate = null;
            m_OnHoldDelegate = null;
            m_OnMediaActivationDelegate = null;
        }
        /// <summary>
        /// The null check lets the sink stay attached with no listener, so an unhandled event is
        /// silently dropped instead of failing.
        /// </summary>
        public void OnRegistered()
        {
            if ((m_OnRegisteredDelegate != null))
            {
                // Any exception thrown by a handler leaves this method and reaches the caller of
                // OnRegistered, and handlers later in the invocation list do not run.
                m_OnRegisteredDelegate();
                return;
            }
        }
        /// <summary>
        /// The code and reason are forwarded untouched, so a null or empty reason reaches the
        /// handler as is, with no validation here.
        /// </summary>
        public void OnRegistrationFailed(int code, string reason)
        {
            if ((m_OnRegistrationFailedDelegate != null))
            {
                m_OnRegistrationFailedDelegate(code, reason);
                return;
            }
        }
        public void OnUnregistered()
        {
            if ((m_OnUnregisteredDelegate != null))
            {
                m_OnUnregisteredDelegate();
                return;
            }
        }
        /// <summary>
        /// Invokes the handler with toUri and body in the order the interface delivers them.
        /// </summary>
        public void OnMessageSent(string toUri, string body)
        {
            if ((m_OnMessageSentDelegate != null))
            {
                m_OnMessageSentDelegate(toUri, body);
                return;
            }
        }
        /// <summary>
        /// Forwards the same toUri and body that OnMessageSent carries, plus a numeric status and
        /// text reason, all four unchanged and in this order.
        /// </summary>
        public void OnMessageFailed(string toUri, string body, int status, string reason)
        {
            if ((m_OnMessageFailedDelegate != null))
            {
                m_OnMessageFailedDelegate(toUri, body, status, reason);
                return;
            }
        }
        /// <summary>
        /// All five strings are forwarded positionally, so a handler must take them as fromUri,
        /// toUri, contact, mimeType, body; swapping two would compile but mix up the values.
        /// </summary>
        public void OnMessageReceived(string fromUri, string toUri, string contact, string mimeType, string body)
        {
            if ((m_OnMessageReceivedDelegate != null))
            {
                m_OnMessageReceivedDelegate(fromUri, toUri, contact, mimeType, body);
                return;
            }
        }
        /// <summary>
        /// The isTyping flag is passed straight through, so both the start and the stop of typing
        /// arrive through this one handler.
        /// </summary>
        public void OnTypingIndication(string fromUri, string toUri, string contact, bool isTyping)
        {
            if ((m_OnTypingIndicationDelegate != null))
            {
                m_OnTypingIndicationDelegate(fromUri, toUri, contact, isTyping);
                return;
            }
        }
        /// <summary>
        /// The callId is forwarded unchanged, and OnTerminated and the other call callbacks receive
        /// it the same way, so a handler can match a call's events by comparing callId.
        /// </summary>
        public void OnConnected(int callId, string remoteUri, string contact)
        {
            if ((m_OnConnectedDelegate != null))
            {
                m_OnConnectedDelegate(callId, remoteUri, contact);
                return;
            }
        }
        /// <summary>
        /// Forwards the callId, remote party, numeric code and status text exactly as received; no
        /// mapping of the code happens here.
        /// </summary>
        public void OnTerminated(int callId, string remoteUri, string contact, int code, string statusText)
        {
            if ((m_OnTerminatedDelegate != null))
            {
                m_OnTerminatedDelegate(callId, remoteUri, contact, code, statusText);
                return;
            }
        }
        public void OnIncomingCall(int callId, string remoteUri, string toUri, string contact)
        {
            if ((m_OnIncomingCallDelegate != null))
            {
                m_OnIncomingCallDelegate(callId, remoteUri, toUri, contact);
                return;
            }
        }
        /// <summary>
        /// Ringing start and stop have identical parameters and use separate fields, so a handler
        /// attached to only one of them sees only half of each pair.
        /// </summary>
        public void OnIncomingCallRingingStart(int callId, string remoteUri, string contact)
        {
            if ((m_OnIncomingCallRingingStartDelegate != null))
            {
                m_OnIncomingCallRingingStartDelegate(callId, remoteUri, contact);
                return;
            }
        }
        public void OnIncomingCallRingingStop(int callId, string remoteUri, string contact)
        {
            if ((m_OnIncomingCallRingingStopDelegate != null))
            {
                m_OnIncomingCallRingingStopDelegate(callId, remoteUri, contact);
                return;
            }
        }
        /// <summary>
        /// The dtmf value is passed as a string, exactly as the interface delivers it.
        /// </summary>
        public void OnDtmf(int callId, string remoteUri, string contact, string dtmf)
        {
            if ((m_OnDtmfDelegate != null))
            {
                m_OnDtmfDelegate(callId, remoteUri, contact, dtmf);
                return;
            }
        }
        /// <summary>
        /// The statusCode and statusText go to the handler without interpretation, so any meaning
        /// given to particular codes lives in the handler.
        /// </summary>
        public void OnCallTransferStatus(int callId, int statusCode, string statusText)
        {
            if ((m_OnCallTransferStatusDelegate != null))
            {
                m_OnCallTransferStatusDelegate(callId, statusCode, statusText);
                return;
            }
        }
        /// <summary>
        /// Takes only the callId, so the handler gets no other detail about the finished playback.
        /// </summary>
        public void OnPlayWaveDone(int callId)
        {
            if ((m_OnPlayWaveDoneDelegate != null))
            {
                m_OnPlayWaveDoneDelegate(callId);
                return;
            }
        }
        public void OnVoiceMailMsg(int callId)
        {
            if ((m_OnVoiceMailMsgDelegate != null))
            {
                m_OnVoiceMailMsgDelegate(callId);
                return;
            }
        }
        /// <summary>
        /// OnRxRequest, OnRxResponse, OnTxRequest and OnTxResponse share one signature (host, port,
        /// message text) but use four separate fields, so each direction and message kind must be
        /// attached on its own.
        /// </summary>
        public void OnRxRequest(string remoteHost, int remotePort, string message)
        {
            if ((m_OnRxRequestDelegate != null))
            {
                m_OnRxRequestDelegate(remoteHost, remotePort, message);
                return;
            }
        }
        public void OnRxResponse(string remoteHost, int remotePort, string message)
        {
            if ((m_OnRxResponseDelegate != null))
            {
                m_OnRxResponseDelegate(remoteHost, remotePort, message);
                return;
            }
        }
        public void OnTxRequest(string remoteHost, int remotePort, string message)
        {
            if ((m_OnTxRequestDelegate != null))
            {
                m_OnTxRequestDelegate(remoteHost, remotePort, message);
                return;
            }
        }
        public void OnTxResponse(string remoteHost, int remotePort, string message)
        {
            if ((m_OnTxResponseDelegate != null))
            {
                m_OnTxResponseDelegate(remoteHost, remotePort, message);
                return;
            }
        }
        /// <summary>
        /// The byRemote flag passes through unchanged, so the handler is the only place that tells
        /// a local hold from a remote one.
        /// </summary>
        public void OnHold(int callId, bool byRemote)
        {
            if ((m_OnHoldDelegate != null))
            {
                m_OnHoldDelegate(callId, byRemote);
                return;
            }
        }
        /// <summary>
        /// Like the other callbacks, this ends quietly when no handler is attached, so no event
        /// here ever causes an error just for lacking a listener.
        /// </summary>
        public void OnMediaActivation(int callId, bool active)
        {
            if ((m_OnMediaActivationDelegate != null))
            {
                m_OnMediaActivationDelegate(callId, active);
                return;
            }
        }
    }
}
