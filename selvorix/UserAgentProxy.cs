/*
 * Bridges the outgoing events of a COM UserAgent session to ordinary .NET events that WinForms
 * code can subscribe to. The constructor advises a sink on the session's connection point, so each
 * session callback lands in a session_On* method. That method checks the owner form's
 * InvokeRequired and either posts the matching fire* delegate with BeginInvoke or calls it
 * directly. The fire* delegate points at a do* method, which invokes that event's subscriber list.
 * Subscriber lists change only in the synchronized add and remove accessors, and the userAgent,
 * callMaker and similar properties read straight through to the session object.
 */
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices.ComTypes;

namespace selvorix {
	/// <summary>
	/// Exposes the events of a UserAgent session as .NET events and hands each one to the owner
	/// form's UI thread when it arrives on another thread. The constructor sets the session, owner and
	/// fire* fields before it advises the session, so owner is set before any session_On*
	/// handler dereferences it.
	/// </summary>
	public class UserAgentProxy {
		/// <summary>
		/// Returns the session passed to the constructor itself, so callers and this proxy share
		/// one object and one set of callbacks.
		/// </summary>
		public         UserAgent   userAgent {get {return session;}}
		/// <summary>
		/// This property and the three below read from the session on every get and cache nothing,
		/// so each call makes a fresh member access on the session.
		/// </summary>
		public         CallMaker   callMaker {get {return session.CallMaker;}}
		public         Registrator registrator {get {return session.Registrator;}}
		public         Messager    messager {get {return session.Messager;}}
		public         VoiceSettings    voiceSettings {get {return session.VoiceSettings;}}

		/// <summary>
		/// The public delegate shapes; most mirror the session callbacks, but IncomingCall has no
		/// toUri, so session_OnIncomingCall has to reshape its arguments before forwarding.
		/// </summary>
		public   delegate void Connected(int callId, string remoteUri, string contact);
		public   delegate void Dtmf(int callId, string remoteUri, string contact, string dtmf);
		public   delegate void IncomingCall(int callId, string remoteUri, string contact);
		public   delegate void IncomingCallRingingStart(int callId, string remoteUri, string contact);
		public   delegate void IncomingCallRingingStop(int callId, string remoteUri, string contact);
		public   delegate void MessageFailed(string toUri, string  body, int status, string reason);
		public   delegate void MessageReceived(string fromUri, string  toUri, string contact, string  mimeType, string  body);
		public   delegate void MessageSent(string toUri, string  body);
		public   delegate void Registered();
		public   delegate void RegistrationFailed(int code, string reason);
		public   delegate void RxRequest(string remoteHost, int remotePort, string message);
		public   delegate void RxResponse(string remoteHost, int remotePort, string message);
		public   delegate void Terminated(int callId, string remoteUri, string contact, int code, string statusText);
		public   delegate void TxRequest(string remoteHost, int remotePort, string message);
		public   delegate void TxResponse(string remoteHost, int remotePort, string message);
		public   delegate void TypingIndication(string fromUri, string toUri, string contact, bool isTyping);
		public   delegate void Unregistered();


		/// <summary>
		/// Synchronized makes each add and remove take the instance lock, so two threads
		/// subscribing at once cannot lose a handler through the read, combine and write of +=.
		/// Delegates are immutable, so += stores a new combined delegate and never changes one a
		/// do* method may be running.
		/// </summary>
		public   event TypingIndication OnTypingIndication{  [MethodImpl(MethodImplOptions.Synchronized)] add{typingIndicationHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{typingIndicationHandlers -= value;}}
		public   event MessageFailed OnMessageFailed{  [MethodImpl(MethodImplOptions.Synchronized)] add{messageFailedHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{messageFailedHandlers -= value;}}
		public   event MessageSent OnMessageSent{  [MethodImpl(MethodImplOptions.Synchronized)] add{messageSentHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{messageSentHandlers -= value;}}
		public   event MessageReceived OnMessageReceived{  [MethodImpl(MethodImplOptions.Synchronized)] add{messageReceivedHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{messageReceivedHandlers -= value;}}
		public   event RegistrationFailed OnRegistrationFailed{  [MethodImpl(MethodImplOptions.Synchronized)] add{registrationFailedHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{registrationFailedHandlers -= value;}}
		public   event Registered OnRegistered{  [MethodImpl(MethodImplOptions.Synchronized)] add{registeredHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{registeredHandlers -= value;}}
		public   event Unregistered OnUnregistered{  [MethodImpl(MethodImplOptions.Synchronized)] add{unregisteredHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{unregisteredHandlers -= value;}}
		public   event Dtmf OnDtmf{  [MethodImpl(MethodImplOptions.Synchronized)] add{dtmfHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{dtmfHandlers -= value;}}
		public   event Terminated OnTerminated{  [MethodImpl(MethodImplOptions.Synchronized)] add{terminatedHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{terminatedHandlers -= value;}}
		public   event Connected OnConnected{  [MethodImpl(MethodImplOptions.Synchronized)] add{connectedHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{connectedHandlers -= value;}}
		public   event IncomingCall OnIncomingCall{  [MethodImpl(MethodImplOptions.Synchronized)] add{incomingCallHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{incomingCallHandlers -= value;}}
		public   event IncomingCallRingingStart  OnIncomingCallRingingStart{  [MethodImpl(MethodImplOptions.Synchronized)] add{incomingCallRingingStartHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{incomingCallRingingStartHandlers -= value;}}
		public   event IncomingCallRingingStop OnIncomingCallRingingStop{  [MethodImpl(MethodImplOptions.Synchronized)] add{incomingCallRingingStopHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{incomingCallRingingStopHandlers -= value;}}
		public   event RxRequest OnRxRequest{  [MethodImpl(MethodImplOptions.Synchronized)] add{rxRequestHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{rxRequestHandlers -= value;}}
		public   event RxResponse OnRxResponse{  [MethodImpl(MethodImplOptions.Synchronized)] add{rxResponseHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{rxResponseHandlers -= value;}}
		public   event TxRequest OnTxRequest{  [MethodImpl(MethodImplOptions.Synchronized)] add{txRequestHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{txRequestHandlers -= value;}}
		public   event TxResponse OnTxResponse{  [MethodImpl(MethodImplOptions.Synchronized)] add{txResponseHandlers += value;} [MethodImpl(MethodImplOptions.Synchronized)] remove{txResponseHandlers -= value;}}

		

		/// <summary>
		/// Points each fire* delegate at its do* method and hands the session's callbacks to the
		/// session_On* handlers through a sink helper advised on the session's connection point.
		/// </summary>
		public UserAgentProxy(UserAgent session, Form owner){
			// Both fields are set before the sink is advised at the end of the constructor,
			// because a session callback may arrive as soon as Advise returns.
			this.session = session;
			this.owner = owner;
			// Each fire* delegate is built once here and reused. BeginInvoke needs a Delegate
			// object, and because the target is the do* method rather than the subscriber list,
			// the list is read when the queued call runs. A handler added between posting and
			// dispatch still receives that event.
			fireTypingIndication = doTypingIndication;
			fireMessageFailed = doMessageFailed;
			fireMessageSent = doMessageSent;
			fireMessageReceived = doMessageReceived;
			fireRegistrationFailed = doRegistrationFailed;
			fireRegistered = doRegistered;
			fireUnregistered = doUnregistered;
			fireDtmf = doDtmf;
			fireTerminated = doTerminated;
			fireConnected = doConnected;
			fireIncomingCall = doIncomingCall;
			fireIncomingCallRingingStart = doIncomingCallRingingStart;
			fireIncomingCallRingingStop = doIncomingCallRingingStop;
			fireRxRequest = doRxRequest;
			fireRxResponse = doRxResponse;
			fireTxRequest = doTxRequest;
			fireTxResponse = doTxResponse;

			// Every sink delegate field is filled before Advise, so no callback can reach a field
			// that is still unset.
			_IUserAgentEvents_SinkHelper sink = new _IUserAgentEvents_SinkHelper();
			sink.m_OnTypingIndicationDelegate = session_OnTypingIndication;
			sink.m_OnMessageFailedDelegate = session_OnMessageFailed;
			sink.m_OnMessageSentDelegate = session_OnMessageSent;
			sink.m_OnMessageReceivedDelegate = session_OnMessageReceived;
			sink.m_OnRegistrationFailedDelegate = session_OnRegistrationFailed;
			sink.m_OnRegisteredDelegate = session_OnRegistered;
			sink.m_OnUnregisteredDelegate = session_OnUnregistered;
			sink.m_OnDtmfDelegate = session_OnDtmf;
			sink.m_OnTerminatedDelegate = session_OnTerminated;
			sink.m_OnConnectedDelegate = session_OnConnected;
			sink.m_OnIncomingCallDelegate = session_OnIncomingCall;
			sink.m_OnIncomingCallRingingStartDelegate = session_OnIncomingCallRingingStart;
			sink.m_OnIncomingCallRingingStopDelegate = session_OnIncomingCallRingingStop;
			sink.m_OnRxRequestDelegate = session_OnRxRequest;
			sink.m_OnRxResponseDelegate = session_OnRxResponse;
			sink.m_OnTxRequestDelegate = session_OnTxRequest;
			sink.m_OnTxResponseDelegate = session_OnTxResponse;
			// The GUID of the _IUserAgentEvents interface type identifies the outgoing interface
			// whose connection point the session is asked for.
			System.Guid iid = typeof(_IUserAgentEvents).GUID;
			IConnectionPoint connectionPoint;
			((IConnectionPointContainer)session).FindConnectionPoint(ref iid, out connectionPoint);
			// Advise returns a cookie that identifies this subscription, and it is written into
			// the sink's own m_dwCookie field, since the constructor keeps neither sink nor
			// connectionPoint in a field.
			connectionPoint.Advise(sink, out sink.m_dwCookie);
		}

		#region Event Handlers

		/// <summary>
		/// When called on a thread other than the one that owns the form's handle, BeginInvoke
		/// queues the call and returns without waiting, so the session thread is not held up by UI
		/// handlers. The object array must list the values in the delegate's parameter order. If
		/// the owner's handle does not exist yet, InvokeRequired is false and the event runs
		/// directly on the calling thread.
		/// </summary>
		private void session_OnDtmf(int callId, string remoteUri, string contact, string dtmf){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireDtmf, new object[] {callId, remoteUri, contact, dtmf});
			}else{
				fireDtmf(callId, remoteUri, contact, dtmf);
			}
		}

		/// <summary>
		/// The array passes code before statusText, matching the Terminated delegate, so a call
		/// with code 404 and text "Not Found" reaches subscribers with those values in those slots.
		/// </summary>
		private void session_OnTerminated(int callId, string remoteUri, string contact, int code, string statusText){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireTerminated, new object[] {callId, remoteUri, contact, code, statusText});
			}else{
				fireTerminated(callId, remoteUri, contact, code, statusText);
			}
		}

		private void session_OnConnected(int callId, string remoteUri, string contact){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireConnected, new object[] {callId, remoteUri, contact});
			}else{
				fireConnected(callId, remoteUri, contact);
			}
		}

		/// <summary>
		/// toUri is received but not forwarded: both branches pass only callId, remoteUri and
		/// contact, the three values the IncomingCall delegate takes.
		/// </summary>
		private void session_OnIncomingCall(int callId, string remoteUri, string toUri, string contact){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireIncomingCall, new object[] {callId, remoteUri, contact});
			}else{
				fireIncomingCall(callId, remoteUri, contact);
			}
		}

		/// <summary>
		/// Ringing start and stop use the same three-argument shape, so a subscriber can match a
		/// stop to its start by callId.
		/// </summary>
		private void session_OnIncomingCallRingingStart(int callId, string remoteUri, string contact){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireIncomingCallRingingStart, new object[] {callId, remoteUri, contact});
			}else{
				fireIncomingCallRingingStart(callId, remoteUri, contact);
			}
		}

		private void session_OnIncomingCallRingingStop(int callId, string remoteUri, string contact){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireIncomingCallRingingStop, new object[] {callId, remoteUri, contact});
			}else{
				fireIncomingCallRingingStop(callId, remoteUri, contact);
			}
		}

		/// <summary>
		/// The int code is boxed into the object array on the queued path and unboxed back to int
		/// when the UI thread dispatches it.
		/// </summary>
		private void session_OnRegistrationFailed(int code, string reason){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireRegistrationFailed, new object[] {code, reason});
			}else{
				fireRegistrationFailed(code, reason);
			}
		}

		/// <summary>
		/// Registered and Unregistered take no arguments, so the BeginInvoke overload without an
		/// argument array is used.
		/// </summary>
		private void session_OnUnregistered(){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireUnregistered);
			}else{
				fireUnregistered();
			}
		}

		private void session_OnRegistered(){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireRegistered);
			}else{
				fireRegistered();
			}
		}

		/// <summary>
		/// isTyping travels boxed through the array on the queued path, and subscribers receive it
		/// as a plain bool either way.
		/// </summary>
		private void session_OnTypingIndication(string fromUri, string toUri, string contact, bool isTyping){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireTypingIndication, new object[] {fromUri, toUri, contact, isTyping});
			}else{
				fireTypingIndication(fromUri, toUri, contact, isTyping);
			}
		}

		/// <summary>
		/// status and reason keep the order of the MessageFailed delegate, after toUri and body, so
		/// subscribers can tell which message failed and why.
		/// </summary>
		private void session_OnMessageFailed(string toUri, string body, int status, string reason){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireMessageFailed, new object[] {toUri, body, status, reason});
			}else{
				fireMessageFailed(toUri, body, status, reason);
			}
		}

		/// <summary>
		/// Only toUri and body are passed on; no status is reported for a sent message.
		/// </summary>
		private void session_OnMessageSent(string toUri, string body){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireMessageSent, new object[] {toUri, body});
			}else{
				fireMessageSent (toUri, body);
			}
		}

		/// <summary>
		/// All five strings, mimeType included, go on in the session's order, so subscribers get
		/// the raw body and its content type.
		/// </summary>
		private void session_OnMessageReceived(string fromUri, string toUri, string contact, string mimeType, string body){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireMessageReceived, new object[] {fromUri, toUri, contact, mimeType, body});
			}else{
				fireMessageReceived(fromUri, toUri, contact, mimeType, body);
			}
		}

		/// <summary>
		/// The four Rx/Tx handlers share the remoteHost, remotePort, message shape, so one method
		/// with that signature can subscribe to all four events despite their distinct delegate
		/// types.
		/// </summary>
		private void session_OnRxRequest(string remoteHost, int remotePort, string message){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireRxRequest, new object[] {remoteHost, remotePort, message});
			}else{
				fireRxRequest(remoteHost, remotePort, message);
			}
		}

		private void session_OnRxResponse(string remoteHost, int remotePort, string message){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireRxResponse, new object[] {remoteHost, remotePort, message});
			}else{
				fireRxResponse(remoteHost, remotePort, message);
			}
		}

		private void session_OnTxRequest(string remoteHost, int remotePort, string message){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireTxRequest, new object[] {remoteHost, remotePort, message});
			}else{
				fireTxRequest(remoteHost, remotePort, message);
			}
		}

		private void session_OnTxResponse(string remoteHost, int remotePort, string message){
			if (owner.InvokeRequired){
				owner.BeginInvoke(fireTxResponse, new object[] {remoteHost, remotePort, message});
			}else{
				fireTxResponse(remoteHost, remotePort, message);
			}
		}

		/// <summary>
		/// Each do* method reads its subscriber field once through ?. so the null check and the
		/// call use the same delegate. With no subscribers nothing happens. Subscribers run in the
		/// order they were added, and if one throws, the later ones are skipped and the exception
		/// goes to the caller, which on the queued path is the UI message loop.
		/// </summary>
		private void doTypingIndication(string fromUri, string toUri, string contact, bool isTyping){
			typingIndicationHandlers?.Invoke(fromUri, toUri, contact, isTyping);
		}

		private void doMessageFailed(string toUri, string body, int status, string reason){
			messageFailedHandlers?.Invoke(toUri, body, status, reason);
		}

		private void doMessageSent(string toUri, string body){
			messageSentHandlers?.Invoke(toUri, body);
		}

		private void doMessageReceived(string fromUri, string toUri, string contact, string mimeType, string body){
			messageReceivedHandlers?.Invoke(fromUri, toUri, contact, mimeType, body);
		}

		private void doRegistrationFailed(int code, string reason){
			registrationFailedHandlers?.Invoke(code, reason);
		}

		/// <summary>
		/// Runs on the UI thread when reached through BeginInvoke, so subscribers may touch
		/// controls directly.
		/// </summary>
		private void doRegistered(){
			registeredHandlers?.Invoke();
		}

		private void doUnregistered(){
			unregisteredHandlers?.Invoke();
		}

		/// <summary>
		/// The dtmf string is passed on as the session gave it, with no parsing here.
		/// </summary>
		private void doDtmf(int callId, string remoteUri, string contact, string dtmf){
			dtmfHandlers?.Invoke(callId, remoteUri, contact, dtmf);
		}

		/// <summary>
		/// Subscribers receive the session's termination code and status text as given.
		/// </summary>
		private void doTerminated(int callId, string remoteUri, string contact, int code, string statusText){
			terminatedHandlers?.Invoke(callId, remoteUri, contact, code, statusText);
		}

		private void doConnected(int callId, string remoteUri, string contact){
			connectedHandlers?.Invoke(callId, remoteUri, contact);
		}

		/// <summary>
		/// The three values come from session_OnIncomingCall, which has already left out toUri.
		/// </summary>
		private void doIncomingCall(int callId, string remoteUri, string contact){
			incomingCallHandlers?.Invoke(callId, remoteUri, contact);
		}

		private void doIncomingCallRingingStart(int callId, string remoteUri, string contact){
			incomingCallRingingStartHandlers?.Invoke(callId, remoteUri, contact);
		}

		private void doIncomingCallRingingStop(int callId, string remoteUri, string contact){
			incomingCallRingingStopHandlers?.Invoke(callId, remoteUri, contact);
		}

		/// <summary>
		/// Received and sent traffic are split into separate request and response events, each with
		/// the remote endpoint and the message text.
		/// </summary>
		private void doRxRequest(string remoteHost, int remotePort, string message){
			rxRequestHandlers?.Invoke(remoteHost, remotePort, message);
		}

		private void doRxResponse(string remoteHost, int remotePort, string message){
			rxResponseHandlers?.Invoke(remoteHost, remotePort, message);
		}

		private void doTxRequest(string remoteHost, int remotePort, string message){
			txRequestHandlers?.Invoke(remoteHost, remotePort, message);
		}
		/// <summary>
		/// The last do* method; like the others it runs in whatever thread context its fire*
		/// delegate was called in.
		/// </summary>
		private void doTxResponse(string remoteHost, int remotePort, string message){
			txResponseHandlers?.Invoke(remoteHost, remotePort, message);
		}

		#endregion

		#region fields

		/// <summary>
		/// Set once in the constructor and never reassigned here, so the properties at the top
		/// always reach the session that was advised.
		/// </summary>
		private UserAgent session;

		//owner: Form object used to call BeginInvoke
		private Form owner;

		//subscribers of the public events
		private UserAgentProxy.TypingIndication typingIndicationHandlers;
		/// <summary>
		/// Each of these stays null until its first subscriber and goes back to null when the last
		/// one is removed, which is why the do* methods invoke them with ?.
		/// </summary>
		private UserAgentProxy.MessageFailed messageFailedHandlers;
		private UserAgentProxy.MessageSent messageSentHandlers;
		private UserAgentProxy.MessageReceived messageReceivedHandlers;
		private UserAgentProxy.RegistrationFailed registrationFailedHandlers;
		private UserAgentProxy.Registered registeredHandlers;
		private UserAgentProxy.Unregistered unregisteredHandlers;
		private UserAgentProxy.Dtmf dtmfHandlers;
		private UserAgentProxy.Terminated terminatedHandlers;
		private UserAgentProxy.Connected connectedHandlers;
		private UserAgentProxy.IncomingCall incomingCallHandlers;
		private UserAgentProxy.IncomingCallRingingStart incomingCallRingingStartHandlers;
		private UserAgentProxy.IncomingCallRingingStop incomingCallRingingStopHandlers;
		private UserAgentProxy.RxRequest rxRequestHandlers;
		private UserAgentProxy.RxResponse rxResponseHandlers;
		private UserAgentProxy.TxRequest txRequestHandlers;
		private UserAgentProxy.TxResponse txResponseHandlers;

		//delegates invoked by the session event handlers
		private UserAgentProxy.TypingIndication fireTypingIndication;
		/// <summary>
		/// Assigned once in the constructor, before Advise, and never reassigned here, so
		/// session_On* methods never see them null.
		/// </summary>
		private UserAgentProxy.MessageFailed fireMessageFailed;
		private UserAgentProxy.MessageSent fireMessageSent;
		private UserAgentProxy.MessageReceived fireMessageReceived;
		private UserAgentProxy.RegistrationFailed fireRegistrationFailed;
		private UserAgentProxy.Registered fireRegistered;
		private UserAgentProxy.Unregistered fireUnregistered;
		private UserAgentProxy.Dtmf fireDtmf;
		private UserAgentProxy.Terminated fireTerminated;
		private UserAgentProxy.Connected fireConnected;
		private UserAgentProxy.IncomingCall fireIncomingCall;
		private UserAgentProxy.IncomingCallRingingStart fireIncomingCallRingingStart;
		private UserAgentProxy.IncomingCallRingingStop fireIncomingCallRingingStop;
		private UserAgentProxy.RxRequest fireRxRequest;
		private UserAgentProxy.RxResponse fireRxResponse;
		private UserAgentProxy.TxRequest fireTxRequest;
		private UserAgentProxy.TxResponse fireTxResponse;

		#endregion
	}
}
