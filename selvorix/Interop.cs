/*
 * Declares the managed shapes on both sides of the SDK boundary. The event interface supplies the
 * Guid the control uses to find the SDK's connection point, and each event method has a delegate
 * with the same parameters for sinks to hold handlers in. Callers reach the call, registration,
 * messaging and voice parts through the UserAgent properties, passing the two enums as plain
 * integers. Only declarations live here.
 */
namespace selvorix
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The SDK's interop types: the event interface that sinks implement, its delegates, and the
    /// interfaces of the UserAgent object and its parts, with the members that callers use.
    /// </summary>
    [Guid("e39ab2ee-4631-4b04-b00c-76071a9ea5ad")]
    public interface _IUserAgentEvents
    {
        /// <summary>
        /// COM gives each member its slot and its default DISPID from declaration order. Inserting,
        /// removing or reordering a member therefore shifts every later one and changes which
        /// callback an incoming call lands on.
        /// </summary>
        void OnRegistered();
        void OnRegistrationFailed(int code, string reason);
        void OnUnregistered();
        void OnMessageSent(string toUri, string body);
        void OnMessageFailed(string toUri, string body, int status, string reason);
        void OnMessageReceived(string fromUri, string toUri, string contact, string mimeType, string body);
        void OnTypingIndication(string fromUri, string toUri, string contact, bool isTyping);
        void OnConnected(int callId, string remoteUri, string contact);
        void OnTerminated(int callId, string remoteUri, string contact, int code, string statusText);
        void OnIncomingCall(int callId, string remoteUri, string toUri, string contact);
        void OnIncomingCallRingingStart(int callId, string remoteUri, string contact);
        void OnIncomingCallRingingStop(int callId, string remoteUri, string contact);
        void OnDtmf(int callId, string remoteUri, string contact, string dtmf);
        void OnCallTransferStatus(int callId, int statusCode, string statusText);
        void OnPlayWaveDone(int callId);
        void OnVoiceMailMsg(int callId);
        void OnRxRequest(string remoteHost, int remotePort, string message);
        void OnRxResponse(string remoteHost, int remotePort, string message);
        void OnTxRequest(string remoteHost, int remotePort, string message);
        void OnTxResponse(string remoteHost, int remotePort, string message);
        void OnHold(int callId, bool byRemote);
        void OnMediaActivation(int callId, bool active);
    }

    /// <summary>
    /// Each delegate repeats the parameter list of the same-named method above, in the same order,
    /// so a sink can forward a callback's arguments directly. Changing one side without the other
    /// breaks that forwarding.
    /// </summary>
    public delegate void _IUserAgentEvents_OnRegisteredEventHandler();
    public delegate void _IUserAgentEvents_OnRegistrationFailedEventHandler(int code, string reason);
    public delegate void _IUserAgentEvents_OnUnregisteredEventHandler();
    public delegate void _IUserAgentEvents_OnMessageSentEventHandler(string toUri, string body);
    public delegate void _IUserAgentEvents_OnMessageFailedEventHandler(string toUri, string body, int status, string reason);
    public delegate void _IUserAgentEvents_OnMessageReceivedEventHandler(string fromUri, string toUri, string contact, string mimeType, string body);
    public delegate void _IUserAgentEvents_OnTypingIndicationEventHandler(string fromUri, string toUri, string contact, bool isTyping);
    public delegate void _IUserAgentEvents_OnConnectedEventHandler(int callId, string remoteUri, string contact);
    public delegate void _IUserAgentEvents_OnTerminatedEventHandler(int callId, string remoteUri, string contact, int code, string statusText);
    public delegate void _IUserAgentEvents_OnIncomingCallEventHandler(int callId, string remoteUri, string toUri, string contact);
    public delegate void _IUserAgentEvents_OnIncomingCallRingingStartEventHandler(int callId, string remoteUri, string contact);
    public delegate void _IUserAgentEvents_OnIncomingCallRingingStopEventHandler(int callId, string remoteUri, string contact);
    public delegate void _IUserAgentEvents_OnDtmfEventHandler(int callId, string remoteUri, string contact, string dtmf);
    public delegate void _IUserAgentEvents_OnCallTransferStatusEventHandler(int callId, int statusCode, string statusText);
    public delegate void _IUserAgentEvents_OnPlayWaveDoneEventHandler(int callId);
    public delegate void _IUserAgentEvents_OnVoiceMailMsgEventHandler(int callId);
    public delegate void _IUserAgentEvents_OnRxRequestEventHandler(string remoteHost, int remotePort, string message);
    public delegate void _IUserAgentEvents_OnRxResponseEventHandler(string remoteHost, int remotePort, string message);
    public delegate void _IUserAgentEvents_OnTxRequestEventHandler(string remoteHost, int remotePort, string message);
    public delegate void _IUserAgentEvents_OnTxResponseEventHandler(string remoteHost, int remotePort, string message);
    public delegate void _IUserAgentEvents_OnHoldEventHandler(int callId, bool byRemote);
    public delegate void _IUserAgentEvents_OnMediaActivationEventHandler(int callId, bool active);

    /// <summary>
    /// Udp is 0 and Tcp is 1 by position, and the SDK receives them as integers, so new members
    /// must go at the end or the existing values change.
    /// </summary>
    public enum Transport
    {
        Udp,
        Tcp
    }

    public enum PortType
    {
        Rtp
    }

    /// <summary>
    /// AxUserAgent forwards each member of this interface one to one, so a change here needs the
    /// matching change there. The four part properties are read-only.
    /// </summary>
    public interface UserAgent
    {
        CallMaker CallMaker { get; }
        Registrator Registrator { get; }
        Messager Messager { get; }
        VoiceSettings VoiceSettings { get; }
        string LastError { get; }
        void AddTransport(Transport transport, int port);
        int FindPort(int from, int to, PortType type, int count);
        void Startup(int rtpPort, Transport transport, string outboundProxy, string stun);
        void Shutdown();
    }

    public interface CallMaker
    {
        /// <summary>
        /// DndCode is the only settable value on this part. Every other member is a method, and all
        /// of them except Invite take an int callId first.
        /// </summary>
        int DndCode { get; set; }
        int Invite(string uri);
        void Accept(int callId);
        void Decline(int callId, int code);
        void Hangup(int callId);
        void Hold(int callId);
        void Reinvite(int callId);
        void Transfer(int callId, string uri);
        void SendDtmf(int callId, string digit);
        void PlayWave(int callId, string file);
        void PauseWave(int callId, bool pause);
        /// <summary>
        /// Written as a get_ method rather than a property because it takes an argument, which a C#
        /// property other than an indexer cannot.
        /// </summary>
        bool get_IsWavePaused(int callId);
        void RewindWave(int callId, int milliseconds);
        void StopWave(int callId);
        void StartRecording(int callId, string file);
        void StopRecording(int callId);
        /// <summary>
        /// Both levels come back through out parameters, so the caller declares two int variables
        /// and gets both values in one call.
        /// </summary>
        void GetLevels(int callId, out int tx, out int rx);
    }

    public interface Registrator
    {
        string Domain { get; set; }
        /// <summary>
        /// All four arguments are strings, so passing them out of order still compiles; keep
        /// registrar, user id, password and display name in this order.
        /// </summary>
        void Register(string registrar, string userId, string password, string displayName);
        void Unregister();
    }

    public interface Messager
    {
        void SendTextMessage(string uri, string text);
    }

    public interface IVoiceSettings
    {
        int MicVolume { get; set; }
        int SpkVolume { get; set; }
        int PlayerDevice { get; set; }
        int RecorderDevice { get; set; }
        int EchoTail { get; set; }
        bool AgcEnabled { get; set; }
        bool DenoiseEnabled { get; set; }
        bool DereverbEnabled { get; set; }
        /// <summary>
        /// Mute state is read and set per call, through Get and set method pairs rather than
        /// properties, because each needs the call's id.
        /// </summary>
        bool GetMuteLineMic(int callId);
        void MuteLineMic(int callId, bool mute);
        bool GetMuteLineSpk(int callId);
        void MuteLineSpk(int callId, bool mute);
        /// <summary>
        /// These lists come back as untyped objects. Callers must cast them to whatever types the
        /// SDK fills in, which this declaration does not fix.
        /// </summary>
        void GetPlayers(out object names, out object ids);
        void GetRecorders(out object names, out object ids);
        void GetCodecs(out object names, out object enabled, out object priorities);
        void SetCodecPriority(string name, int priority);
    }

    /// <summary>
    /// Adds no members of its own; it only gives IVoiceSettings the name that
    /// UserAgent.VoiceSettings and the control's VoiceSettings property return.
    /// </summary>
    public interface VoiceSettings : IVoiceSettings
    {
    }
}
