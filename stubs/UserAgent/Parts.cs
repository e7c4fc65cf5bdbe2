// Stand-in for the SDK's UserAgent COM server: its Registrator, Messager and VoiceSettings parts.
// Registration keeps the address here (no registrar is asked), a message to the registered
// address is delivered back here, and the audio devices and codecs are the stand-in's own.
namespace selvorix.StandIn
{
    using System.Collections.Generic;
    using System.Linq;

    public partial class StandInUserAgent
    {
        private class Codec
        {
            public string Name;
            public int Priority;
        }

        private static readonly string[] playerNames = { "Stand-in speakers", "Stand-in headphones" };
        private static readonly int[] playerIds = { 11, 12 };
        private static readonly string[] recorderNames = { "Stand-in microphone", "Stand-in line in" };
        private static readonly int[] recorderIds = { 21, 22 };

        private readonly List<Codec> codecs = new List<Codec>
        {
            new Codec { Name = "PCMU", Priority = 250 },
            new Codec { Name = "PCMA", Priority = 240 },
            new Codec { Name = "GSM", Priority = 100 },
            new Codec { Name = "G722", Priority = 0 },
        };

        private string domain = "";
        private string registered;
        private string userId;
        private int spkVolume = 80;
        private int playerDevice = playerIds[0];
        private int recorderDevice = recorderIds[0];
        private int echoTail;
        private bool agcEnabled;
        private bool denoiseEnabled;
        private bool dereverbEnabled;

        private string LocalContact { get { return "sip:" + userId + "@" + localAddress; } }

        public string Domain
        {
            get { CheckStarted(); return domain; }
            set { CheckStarted(); domain = value; }
        }

        public void Register(string registrar, string userId, string password, string displayName)
        {
            CheckStarted();
            string missing = string.IsNullOrEmpty(registrar) ? "registrar" : string.IsNullOrEmpty(userId) ? "user ID" : null;
            if (missing != null)
            {
                Raise(sink => sink.OnRegistrationFailed(400, "empty " + missing));
                return;
            }
            // The password and display name are ignored, so any password gets OnRegistered,
            // whereas a SIP registrar checks the credentials and can refuse the registration.
            this.userId = userId;
            registered = "sip:" + userId + "@" + domain;
            Raise(sink => sink.OnRegistered());
        }

        public void Unregister()
        {
            CheckStarted();
            if (registered == null) throw Fail("nothing is registered");
            registered = null;
            Raise(sink => sink.OnUnregistered());
        }

        public void SendTextMessage(string uri, string text)
        {
            CheckStarted();
            CheckUri(uri);
            if (string.IsNullOrEmpty(text))
            {
                Raise(sink => sink.OnMessageFailed(uri, text, 400, "empty message body"));
                return;
            }
            Raise(sink => sink.OnMessageSent(uri, text));
            if (uri != registered) return;
            string contact = LocalContact;
            Raise(sink => sink.OnTypingIndication(uri, uri, contact, true));
            Raise(sink => sink.OnMessageReceived(uri, uri, contact, "text/plain", text));
            Raise(sink => sink.OnTypingIndication(uri, uri, contact, false));
        }

        public int MicVolume
        {
            get { CheckStarted(); return micVolume; }
            set { micVolume = Volume(value); }
        }

        public int SpkVolume
        {
            get { CheckStarted(); return spkVolume; }
            set { spkVolume = Volume(value); }
        }

        public int PlayerDevice
        {
            get { CheckStarted(); return playerDevice; }
            set { playerDevice = Device(playerIds, value); }
        }

        public int RecorderDevice
        {
            get { CheckStarted(); return recorderDevice; }
            set { recorderDevice = Device(recorderIds, value); }
        }

        public int EchoTail
        {
            get { CheckStarted(); return echoTail; }
            set { CheckStarted(); echoTail = value; }
        }

        public bool AgcEnabled
        {
            get { CheckStarted(); return agcEnabled; }
            set { CheckStarted(); agcEnabled = value; }
        }

        public bool DenoiseEnabled
        {
            get { CheckStarted(); return denoiseEnabled; }
            set { CheckStarted(); denoiseEnabled = value; }
        }

        public bool DereverbEnabled
        {
            get { CheckStarted(); return dereverbEnabled; }
            set { CheckStarted(); dereverbEnabled = value; }
        }

        public bool GetMuteLineMic(int callId)
        {
            return Get(callId).MicMuted;
        }

        public void MuteLineMic(int callId, bool mute)
        {
            Get(callId).MicMuted = mute;
        }

        public bool GetMuteLineSpk(int callId)
        {
            return Get(callId).SpkMuted;
        }

        public void MuteLineSpk(int callId, bool mute)
        {
            Get(callId).SpkMuted = mute;
        }

        public void GetPlayers(out object names, out object ids)
        {
            CheckStarted();
            names = playerNames.ToArray();
            ids = playerIds.ToArray();
        }

        public void GetRecorders(out object names, out object ids)
        {
            CheckStarted();
            names = recorderNames.ToArray();
            ids = recorderIds.ToArray();
        }

        /// <summary>
        /// The codec table, highest priority first; a codec with priority 0 is disabled.
        /// </summary>
        public void GetCodecs(out object names, out object enabled, out object priorities)
        {
            CheckStarted();
            List<Codec> sorted = codecs.OrderByDescending(codec => codec.Priority).ToList();
            names = sorted.Select(codec => codec.Name).ToArray();
            enabled = sorted.Select(codec => codec.Priority > 0).ToArray();
            priorities = sorted.Select(codec => codec.Priority).ToArray();
        }

        public void SetCodecPriority(string name, int priority)
        {
            CheckStarted();
            Codec codec = codecs.FirstOrDefault(c => c.Name == name);
            if (codec == null) throw Fail("unknown codec '" + name + "'");
            if (priority < 0 || priority > 255) throw Fail("priority " + priority + " is outside 0-255");
            codec.Priority = priority;
        }

        private int Volume(int value, [System.Runtime.CompilerServices.CallerMemberName] string caller = null)
        {
            CheckStarted(caller);
            if (value < 0 || value > 100) throw Fail("volume " + value + " is outside 0-100", caller);
            return value;
        }

        private int Device(int[] ids, int value, [System.Runtime.CompilerServices.CallerMemberName] string caller = null)
        {
            CheckStarted(caller);
            if (!ids.Contains(value)) throw Fail("no device " + value, caller);
            return value;
        }
    }
}
