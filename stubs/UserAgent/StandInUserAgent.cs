// Stand-in for the SDK's UserAgent COM server (a native SIP and media engine with audio devices),
// which can't be had here. It plugs in by the ProgId that AxUserAgent creates it by, keeps the
// SDK's state for real (ports, registration, calls, waves, recordings, settings) and computes every
// result and event from what it was called with; no SIP goes on the network and no sound is made.
namespace selvorix.StandIn
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net;
    using System.Net.Sockets;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Text.RegularExpressions;
    using System.Threading;
    using System.Threading.Tasks;

    /// <summary>
    /// The UserAgent object with its parts in one class: the parts' properties hand back this
    /// object under the part's interface. It is its own connection point for _IUserAgentEvents.
    /// </summary>
    [ProgId("selvorix.UserAgent")]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class StandInUserAgent : UserAgent, CallMaker, Registrator, Messager, VoiceSettings, IConnectionPointContainer, IConnectionPoint
    {
        private const int E_FAIL = unchecked((int)0x80004005);

        private string lastError = "";
        private bool started;
        private string localAddress;
        private readonly List<Socket> transports = new List<Socket>();
        private readonly Dictionary<int, _IUserAgentEvents> sinks = new Dictionary<int, _IUserAgentEvents>();
        private int lastCookie;
        private Task eventQueue = Task.FromResult(0);

        public CallMaker CallMaker { get { return this; } }

        public Registrator Registrator { get { return this; } }

        public Messager Messager { get { return this; } }

        public VoiceSettings VoiceSettings { get { return this; } }

        public string LastError { get { return lastError; } }

        /// <summary>
        /// Binds a UDP socket or a TCP listener on the port on this machine, and keeps it until
        /// Shutdown.
        /// </summary>
        public void AddTransport(Transport transport, int port)
        {
            CheckPort(port);
            try
            {
                transports.Add(Bind(transport, port));
            }
            catch (SocketException)
            {
                throw Fail("port " + port + " is in use");
            }
        }

        /// <summary>
        /// The first port from which count consecutive UDP ports can be bound.
        /// </summary>
        public int FindPort(int from, int to, PortType type, int count)
        {
            CheckPort(from);
            CheckPort(to);
            for (int port = from; port + count - 1 <= to; port++)
            {
                var trial = new List<Socket>();
                try
                {
                    for (int i = 0; i < count; i++) trial.Add(Bind(Transport.Udp, port + i));
                    return port;
                }
                catch (SocketException)
                {
                }
                finally
                {
                    foreach (Socket socket in trial) socket.Close();
                }
            }
            throw Fail("no " + count + " free " + type + " ports between " + from + " and " + to);
        }

        public void Startup(int rtpPort, Transport transport, string outboundProxy, string stun)
        {
            SocketType wanted = transport == Transport.Tcp ? SocketType.Stream : SocketType.Dgram;
            Socket sip = transports.FirstOrDefault(s => s.SocketType == wanted);
            if (sip == null) throw Fail("no " + transport + " transport was added");
            localAddress = sip.LocalEndPoint.ToString();
            started = true;
        }

        /// <summary>
        /// Ends every call, drops the registration and frees the ports.
        /// </summary>
        public void Shutdown()
        {
            List<Call> all;
            lock (calls) all = calls.Values.ToList();
            foreach (Call call in all) End(call, 200);
            registered = null;
            foreach (Socket socket in transports) socket.Close();
            transports.Clear();
            started = false;
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            if (riid != typeof(_IUserAgentEvents).GUID) throw new COMException("no connection point for " + riid, unchecked((int)0x80040200));
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            lock (sinks)
            {
                pdwCookie = ++lastCookie;
                sinks.Add(pdwCookie, (_IUserAgentEvents)pUnkSink);
            }
        }

        public void Unadvise(int dwCookie)
        {
            lock (sinks) sinks.Remove(dwCookie);
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotImplementedException();
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            throw new NotImplementedException();
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
        {
            throw new NotImplementedException();
        }

        public void EnumConnections(out IEnumConnections ppEnum)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Posts the event to the sinks advised now, on the caller's SynchronizationContext, so it
        /// arrives after the call returns; where there is none, on the thread pool in order. What
        /// comes first runs there too, just before the sinks are called.
        /// </summary>
        private void Raise(Action<_IUserAgentEvents> callback, SynchronizationContext context, Action first = null)
        {
            _IUserAgentEvents[] to;
            lock (sinks) to = sinks.Values.ToArray();
            SendOrPostCallback run = state =>
            {
                if (first != null) first();
                foreach (_IUserAgentEvents sink in to) callback(sink);
            };
            if (context != null) context.Post(run, null);
            else lock (sinks) eventQueue = eventQueue.ContinueWith(task => run(null));
        }

        private void Raise(Action<_IUserAgentEvents> callback)
        {
            Raise(callback, SynchronizationContext.Current);
        }

        /// <summary>
        /// A socket bound to the port on this machine, which no other socket shares.
        /// </summary>
        private static Socket Bind(Transport transport, int port)
        {
            Socket socket = transport == Transport.Tcp
                ? new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                : new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp);
            try
            {
                socket.ExclusiveAddressUse = true;
                socket.Bind(new IPEndPoint(IPAddress.Loopback, port));
                if (transport == Transport.Tcp) socket.Listen(16);
                return socket;
            }
            catch (SocketException)
            {
                socket.Close();
                throw;
            }
        }

        private COMException Fail(string reason, [CallerMemberName] string call = null)
        {
            lastError = reason;
            return new COMException(call + " failed", E_FAIL);
        }

        private void CheckStarted([CallerMemberName] string call = null)
        {
            if (!started) throw Fail("the user agent is not started", call);
        }

        private void CheckPort(int port, [CallerMemberName] string call = null)
        {
            if (port < 1 || port > 65535) throw Fail("port " + port + " is outside 1-65535", call);
        }

        private void CheckUri(string uri, [CallerMemberName] string call = null)
        {
            if (uri == null || !Regex.IsMatch(uri, "^sip:[^@\\s]+@[^@\\s]+$")) throw Fail("invalid URI '" + uri + "'", call);
        }
    }
}
