// Stand-in for the SDK's UserAgent COM server: its CallMaker part. A call to the registered
// address rings back here as a second call, its other leg; any other call is answered by a far
// end that echoes what it is sent. Waves play in real time and recordings hold silence.
namespace selvorix.StandIn
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Text;
    using System.Threading;

    public partial class StandInUserAgent
    {
        private class Call
        {
            public int Id;
            public string RemoteUri;
            public string Contact;
            public Call Peer;
            public bool Ringing;
            public bool Ended;
            public bool Held;
            public bool MicMuted;
            public bool SpkMuted;
            public Wave Wave;
            public FileStream Recording;
            public DateTime RecordingSince;
        }

        private class Wave
        {
            public short[] Samples;
            public int Channels;
            public int Rate;
            public double Offset;
            public DateTime Since;
            public bool Paused;
            public Timer Timer;
            public SynchronizationContext Context;

            public double Length { get { return Samples.Length / Channels * 1000.0 / Rate; } }

            public double Position { get { return Math.Min(Length, Offset + (Paused ? 0 : (DateTime.UtcNow - Since).TotalMilliseconds)); } }

            /// <summary>
            /// The peak of the next 20 ms from the position, scaled to 0-256.
            /// </summary>
            public int Peak()
            {
                int from = (int)(Position * Rate / 1000) * Channels;
                int to = Math.Min(Samples.Length, from + Rate / 50 * Channels);
                int peak = 0;
                for (int i = from; i < to; i++) peak = Math.Max(peak, Math.Abs((int)Samples[i]));
                return peak * 256 / 32768;
            }
        }

        private readonly Dictionary<int, Call> calls = new Dictionary<int, Call>();
        private int lastCallId;
        private int micVolume = 60;

        public int DndCode { get; set; }

        public int Invite(string uri)
        {
            CheckStarted();
            CheckUri(uri);
            var call = new Call { Id = ++lastCallId, RemoteUri = uri, Contact = uri };
            // Any URI except the registered one connects at once, with the URI as its own contact
            // and no ringing or refusal, whereas a real SIP call to such an address goes out over
            // the network and can go unanswered or be rejected.
            if (uri != registered)
            {
                lock (calls) calls.Add(call.Id, call);
                Raise(sink => sink.OnConnected(call.Id, uri, uri));
            }
            else if (DndCode != 0)
            {
                int code = DndCode;
                Raise(sink => sink.OnTerminated(call.Id, uri, LocalContact, code, Reason(code)));
            }
            else
            {
                call.Contact = LocalContact;
                var leg = new Call { Id = ++lastCallId, RemoteUri = registered, Contact = LocalContact, Peer = call, Ringing = true };
                call.Peer = leg;
                lock (calls)
                {
                    calls.Add(call.Id, call);
                    calls.Add(leg.Id, leg);
                }
                Raise(sink => sink.OnIncomingCall(leg.Id, leg.RemoteUri, uri, leg.Contact));
            }
            return call.Id;
        }

        public void Accept(int callId)
        {
            Call call = Get(callId);
            if (!call.Ringing) throw Fail("call " + callId + " is not ringing");
            call.Ringing = false;
            Raise(sink =>
            {
                sink.OnConnected(call.Peer.Id, call.Peer.RemoteUri, call.Peer.Contact);
                sink.OnConnected(call.Id, call.RemoteUri, call.Contact);
            });
        }

        public void Decline(int callId, int code)
        {
            End(Get(callId), code);
        }

        public void Hangup(int callId)
        {
            End(Get(callId), 200);
        }

        public void Hold(int callId)
        {
            SetHeld(Get(callId), true);
        }

        public void Reinvite(int callId)
        {
            SetHeld(Get(callId), false);
        }

        public void Transfer(int callId, string uri)
        {
            Call call = Get(callId);
            CheckUri(uri);
            Raise(sink => sink.OnCallTransferStatus(callId, 202, Reason(202)));
            End(call, 202);
        }

        public void SendDtmf(int callId, string digit)
        {
            Call peer = Get(callId).Peer;
            if (peer != null) Raise(sink => sink.OnDtmf(peer.Id, peer.RemoteUri, peer.Contact, digit));
        }

        public void PlayWave(int callId, string file)
        {
            Call call = Get(callId);
            Wave wave = ReadWave(file);
            wave.Since = DateTime.UtcNow;
            wave.Context = SynchronizationContext.Current;
            wave.Timer = new Timer(state => WaveDone(call, wave));
            lock (calls)
            {
                StopWave(call);
                call.Wave = wave;
                Schedule(wave);
            }
        }

        public void PauseWave(int callId, bool pause)
        {
            Wave wave = GetWave(callId);
            lock (calls)
            {
                if (pause == wave.Paused) return;
                wave.Offset = wave.Position;
                wave.Since = DateTime.UtcNow;
                wave.Paused = pause;
                Schedule(wave);
            }
        }

        public bool get_IsWavePaused(int callId)
        {
            Wave wave = Get(callId).Wave;
            return wave != null && wave.Paused;
        }

        public void RewindWave(int callId, int milliseconds)
        {
            Wave wave = GetWave(callId);
            lock (calls)
            {
                wave.Offset = Math.Max(0, Math.Min(wave.Length, wave.Position + milliseconds));
                wave.Since = DateTime.UtcNow;
                Schedule(wave);
            }
        }

        public void StopWave(int callId)
        {
            GetWave(callId);
            lock (calls) StopWave(Get(callId));
        }

        public void StartRecording(int callId, string file)
        {
            Call call = Get(callId);
            FileStream recording;
            try
            {
                recording = File.Create(file);
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException)
            {
                throw Fail("cannot create '" + file + "'");
            }
            StopRecording(call);
            call.Recording = recording;
            call.RecordingSince = DateTime.UtcNow;
        }

        public void StopRecording(int callId)
        {
            Call call = Get(callId);
            if (call.Recording == null) throw Fail("call " + callId + " is not recording");
            StopRecording(call);
        }

        /// <summary>
        /// tx is what the call sends: nothing while held or muted, else the playing wave, else the
        /// microphone. rx is what it hears: the other leg's tx, or the far end's echo of its own.
        /// </summary>
        public void GetLevels(int callId, out int tx, out int rx)
        {
            Call call = Get(callId);
            lock (calls)
            {
                tx = Tx(call);
                rx = call.Held || call.SpkMuted ? 0 : call.Peer != null ? Tx(call.Peer) : tx;
            }
        }

        private int Tx(Call call)
        {
            if (call.Held || call.MicMuted) return 0;
            return call.Wave != null ? call.Wave.Peak() : micVolume * 256 / 100;
        }

        private Call Get(int callId, [System.Runtime.CompilerServices.CallerMemberName] string caller = null)
        {
            CheckStarted(caller);
            Call call;
            lock (calls) calls.TryGetValue(callId, out call);
            if (call == null) throw Fail("no call " + callId, caller);
            return call;
        }

        private Wave GetWave(int callId, [System.Runtime.CompilerServices.CallerMemberName] string caller = null)
        {
            Wave wave = Get(callId, caller).Wave;
            if (wave == null) throw Fail("no wave is playing on call " + callId, caller);
            return wave;
        }

        private void SetHeld(Call call, bool held)
        {
            call.Held = held;
            if (call.Peer == null) return;
            call.Peer.Held = held;
            if (held) Raise(sink => sink.OnHold(call.Peer.Id, true));
        }

        /// <summary>
        /// Ends the call and its other leg. A leg stays known until its OnTerminated is delivered,
        /// as a call does until the far end has answered its BYE.
        /// </summary>
        private void End(Call call, int code)
        {
            foreach (Call leg in new[] { call, call.Peer })
            {
                if (leg == null || leg.Ended) continue;
                leg.Ended = true;
                lock (calls) StopWave(leg);
                StopRecording(leg);
                Raise(sink => sink.OnTerminated(leg.Id, leg.RemoteUri, leg.Contact, code, Reason(code)), SynchronizationContext.Current, () =>
                {
                    lock (calls) calls.Remove(leg.Id);
                });
            }
        }

        private static string Reason(int code)
        {
            switch (code)
            {
                case 200: return "OK";
                case 202: return "Accepted";
                case 486: return "Busy Here";
                case 603: return "Decline";
                default: return "Terminated";
            }
        }

        private void Schedule(Wave wave)
        {
            wave.Timer.Change(wave.Paused ? Timeout.Infinite : (long)Math.Ceiling(wave.Length - wave.Position), Timeout.Infinite);
        }

        private void WaveDone(Call call, Wave wave)
        {
            lock (calls)
            {
                if (call.Wave != wave || wave.Paused) return;
                if (wave.Position < wave.Length)
                {
                    Schedule(wave);
                    return;
                }
                StopWave(call);
            }
            Raise(sink => sink.OnPlayWaveDone(call.Id), wave.Context);
        }

        private static void StopWave(Call call)
        {
            if (call.Wave == null) return;
            call.Wave.Timer.Dispose();
            call.Wave = null;
        }

        /// <summary>
        /// Closes the recording as an 8 kHz 16-bit mono WAV file of silence as long as the time
        /// recorded.
        /// </summary>
        private static void StopRecording(Call call)
        {
            if (call.Recording == null) return;
            int data = (int)((DateTime.UtcNow - call.RecordingSince).TotalMilliseconds * 8) * 2;
            using (var writer = new BinaryWriter(call.Recording))
            {
                writer.Write(Encoding.ASCII.GetBytes("RIFF"));
                writer.Write(36 + data);
                writer.Write(Encoding.ASCII.GetBytes("WAVEfmt "));
                writer.Write(16);
                writer.Write((short)1);
                writer.Write((short)1);
                writer.Write(8000);
                writer.Write(16000);
                writer.Write((short)2);
                writer.Write((short)16);
                writer.Write(Encoding.ASCII.GetBytes("data"));
                writer.Write(data);
                writer.Write(new byte[data]);
            }
            call.Recording = null;
        }

        private Wave ReadWave(string file)
        {
            byte[] bytes;
            try
            {
                bytes = File.ReadAllBytes(file);
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is NotSupportedException)
            {
                throw Fail("cannot read '" + file + "'", "PlayWave");
            }
            var wave = new Wave();
            int format = 0, bits = 0;
            for (int at = 12; at + 8 <= bytes.Length && Encoding.ASCII.GetString(bytes, 0, 4) == "RIFF" && Encoding.ASCII.GetString(bytes, 8, 4) == "WAVE"; )
            {
                string chunk = Encoding.ASCII.GetString(bytes, at, 4);
                int size = BitConverter.ToInt32(bytes, at + 4);
                at += 8;
                if (size < 0 || size > bytes.Length - at) break;
                if (chunk == "fmt " && size >= 16)
                {
                    format = BitConverter.ToInt16(bytes, at);
                    wave.Channels = BitConverter.ToInt16(bytes, at + 2);
                    wave.Rate = BitConverter.ToInt32(bytes, at + 4);
                    bits = BitConverter.ToInt16(bytes, at + 14);
                }
                else if (chunk == "data")
                {
                    wave.Samples = new short[size / 2];
                    Buffer.BlockCopy(bytes, at, wave.Samples, 0, size / 2 * 2);
                }
                at += size + (size & 1);
            }
            if (format != 1 || bits != 16 || wave.Channels < 1 || wave.Rate < 1 || wave.Samples == null)
                throw Fail("'" + file + "' is not a 16-bit PCM WAV file", "PlayWave");
            return wave;
        }
    }
}
