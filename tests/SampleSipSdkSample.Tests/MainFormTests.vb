Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' One test a job of the main window, its dialogs and the pager, driven as a user does. Each user
''' ID is a test's own, since pager windows stay open for the program's life.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Walks the whole online cycle: success on a TCP port, going offline, then three failures that
    ''' must each leave the button at "&amp;Online". The failures are a non-numeric port, a taken
    ''' UDP port and no free RTP pair.
    ''' </summary>
    <Fact>
    Public Sub GoesOnlineAndOffline()
        Using p As New Phone()
            Dim port As Integer = Phone.FreePort()
            ' Index 1 picks a transport that binds TCP. That is why a second TCP listener on the
            ' same port has to throw below.
            p.Box(Of ComboBox)("transport").SelectedIndex = 1
            p.Type("sipPort", port.ToString())
            p.Click("btnOnline")
            Assert.Equal("Created", p.Status)
            Assert.Equal("&Offline", p.Box(Of Button)("btnOnline").Text)
            Assert.Throws(Of SocketException)(Sub() Call New TcpListener(IPAddress.Loopback, port).Start())
            ' The device lists and volumes read back from the settings object must match what the
            ' form loaded into its combo boxes and sliders when it went online.
            Dim settings As selvorix.VoiceSettings = p.Form.proxy.VoiceSettings
            Dim names As Object = Nothing, ids As Object = Nothing
            ' GetPlayers fills both ByRef objects. The same names variable is reused for the
            ' recorders, so each comparison must come right after its own call.
            settings.GetPlayers(names, ids)
            Assert.Equal(CType(names, String()), p.Box(Of ComboBox)("speakers").Items.Cast(Of String)())
            settings.GetRecorders(names, ids)
            Assert.Equal(CType(names, String()), p.Box(Of ComboBox)("recorders").Items.Cast(Of String)())
            Assert.Equal(settings.MicVolume, p.Box(Of TrackBar)("microphoneVolume").Value)
            Assert.Equal(settings.SpkVolume, p.Box(Of TrackBar)("speakerVolume").Value)

            p.Click("btnOnline")
            Assert.Equal("Destroyed", p.Status)
            Assert.Equal("&Online", p.Box(Of Button)("btnOnline").Text)

            ' A port that is not a number must be refused with a dialog quoting the text. The
            ' valid port is typed back afterwards for the later attempts.
            p.Type("sipPort", "abc")
            Dim notPort As Prompt = Phone.Answer("Online error", "OK")
            p.Click("btnOnline")
            Assert.Contains("abc", notPort.Message)
            Assert.Equal("&Online", p.Box(Of Button)("btnOnline").Text)
            p.Type("sipPort", port.ToString())

            p.Box(Of ComboBox)("transport").SelectedIndex = 0
            ' Holding the port with a UDP socket makes the UDP transport (index 0) fail to bind.
            ' The Using block releases the port before the next step.
            Using taken As New UdpClient(New IPEndPoint(IPAddress.Loopback, port))
                Dim box As Prompt = Phone.Answer("AddTransport failed", "OK")
                p.Click("btnOnline")
                Assert.Equal("port " & port & " is in use", box.Message)
                Assert.Equal("&Online", p.Box(Of Button)("btnOnline").Text)
            End Using

            ' Every other RTP port taken: a failure after the SIP port is bound lets it go again.
            Dim rtp As New List(Of UdpClient)
            ' Odd ports from 3001 to 6999 are taken, so every even/odd neighbour pair has one port
            ' busy. Ports already held elsewhere throw and are skipped, since they are busy
            ' anyway.
            For i As Integer = 3001 To 6999 Step 2
                Try
                    rtp.Add(New UdpClient(New IPEndPoint(IPAddress.Loopback, i)))
                Catch ex As SocketException
                End Try
            Next
            ' Going online binds the SIP port first and then looks for RTP ports, so this failure
            ' comes after the SIP socket exists.
            Dim noRtp As Prompt = Phone.Answer("FindPort failed", "OK")
            p.Click("btnOnline")
            ' The RTP sockets are closed before any assert, so a failing assert cannot leave the
            ' range blocked for later tests.
            rtp.ForEach(Sub(c) c.Close())
            Assert.Equal("no 2 free Rtp ports between 3000 and 7000", noRtp.Message)
            ' Binding the SIP port here succeeds only if the failed attempt released it. The final
            ' click then proves going online still works.
            Call New UdpClient(New IPEndPoint(IPAddress.Loopback, port)).Close()
            p.Click("btnOnline")
            Assert.Equal("Created", p.Status)
        End Using
    End Sub

    ''' <summary>
    ''' Registering with an empty user ID must fail. Once a user ID is typed, registration and
    ''' unregistration each reach their status text.
    ''' </summary>
    <Fact>
    Public Sub RegistersAndUnregisters()
        Using p As New Phone()
            p.Online()
            p.Click("btnRegister")
            Phone.PumpUntil(Function() p.Status = "Registration failed")
            Assert.Equal("Registration failed", p.Status)

            p.Type("userId", "ivan")
            p.Click("btnRegister")
            Phone.PumpUntil(Function() p.Status = "Registered")
            Assert.Equal("Registered", p.Status)
            p.Click("btnUnregister")
            Phone.PumpUntil(Function() p.Status = "Unregistered")
            Assert.Equal("Unregistered", p.Status)
        End Using
    End Sub

    ''' <summary>
    ''' The row first shows the ID as typed, with "Dialing...". Once the call connects it is
    ''' replaced by the full URI built with the localhost domain.
    ''' </summary>
    <Fact>
    Public Sub DialsTheRemoteId()
        Using p As New Phone()
            p.Online()
            p.Dial("bob")
            Assert.Equal({"bob|Dialing..."}, p.Rows())
            Phone.PumpUntil(Function() p.Rows()(0) <> "bob|Dialing...")
            Assert.Equal({"sip:bob@localhost|Connected"}, p.Rows())

            ' With an empty ID the built URI is "sip:@localhost". The SDK refuses it, and its
            ' message reaches the "Invite failed" box word for word.
            Dim box As Prompt = Phone.Answer("Invite failed", "OK")
            p.Dial("")
            Assert.Equal("invalid URI 'sip:@localhost'", box.Message)
        End Using
    End Sub

    ''' <summary>
    ''' Hanging up the only, selected call must remove its row once the SDK reports the end of the
    ''' call.
    ''' </summary>
    <Fact>
    Public Sub HangsUpTheSelectedCall()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            p.Click("btnHangup")
            Phone.PumpUntil(Function() p.Rows().Length = 0)
            Assert.Empty(p.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub AnswersOrDeclinesAnIncomingCall()
        Using p As New Phone()
            Assert.True(p.CallMyself("carol").Shown)
            Dim codes As New List(Of Integer)
            ' The handler records each termination code. Hanging up one leg ends both, which is
            ' why the wait is for two codes.
            AddHandler p.Form.proxy.OnTerminated, Sub(sender, e) codes.Add(e.code)
            Assert.Equal(2, p.Rows().Count(Function(r) r.StartsWith("sip:carol@127.0.0.1:") AndAlso r.EndsWith("|Connected")))
            p.SelectRow(0)
            p.Click("btnHangup")
            Phone.PumpUntil(Function() codes.Count = 2)

            ' Answering "No" to the next ring declines it. Both legs of the second call then end
            ' with 603, making codes three and four.
            Dim no As Prompt = Phone.Answer("Incoming call", "No")
            p.Dial("carol")
            Phone.PumpUntil(Function() codes.Count = 4)
            Assert.True(no.Shown)
            Assert.Equal({603, 603}, codes.Skip(2))
            Assert.Empty(p.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub HoldsAndUnholdsTheSelectedCall()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            Phone.PumpUntil(Function() p.Levels() <> "0 0")
            Dim talking As String = p.Levels()
            Assert.NotEqual("0 0", talking)
            p.Click("btnHold")
            Phone.PumpUntil(Function() p.Levels() = "0 0")
            Assert.Equal("0 0", p.Levels())
            p.Click("btnReInvite")
            Phone.PumpUntil(Function() p.Levels() = talking)
            Assert.Equal(talking, p.Levels())
        End Using
    End Sub

    <Fact>
    Public Sub TransfersTheSelectedCall()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            ' Cancelling the "Get remote" prompt must leave the call untouched. The 300 ms pump
            ' gives the 50 ms answer timer time to find and close it.
            Dim cancel As Prompt = Phone.Answer("Get remote", "Cancel")
            p.Click("btnTransfer")
            Phone.Pump(300)
            Assert.True(cancel.Shown)
            Assert.Single(p.Rows())

            ' This time the prompt's only text box gets a target and OK is clicked, so the
            ' transfer goes ahead and the call leaves the list.
            Phone.Answer("Get remote", "OK", Sub(f) Phone.FindIn(Of TextBox)(f, Function(t) True).Text = "dave")
            p.Click("btnTransfer")
            Phone.PumpUntil(Function() p.Rows().Length = 0)
            Assert.Empty(p.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub SendsDtmfFromTheKeypad()
        Using p As New Phone()
            p.CallMyself("erin")
            p.SelectRow(0)
            Dim keys As String() = {"btn1", "btn2", "btn3", "btnA", "btn4", "btn5", "btn6", "btnB", "btn7", "btn8", "btn9", "btnC", "btnStar", "btn0", "btnPound", "btnD"}
            For i As Integer = 0 To keys.Length - 1
                p.Click(keys(i))
                Phone.PumpUntil(Function() Phone.Pager("sip:erin@localhost") IsNot Nothing AndAlso Phone.Said(Phone.Pager("sip:erin@localhost"), "DTMF").Length = i + 1)
            Next
            ' Letter keys arrive in lower case, giving the joined string of all 16 keys.
            Assert.Equal("123a456b789c*0#d", String.Concat(Phone.Said(Phone.Pager("sip:erin@localhost"), "DTMF")))
        End Using
    End Sub

    <Fact>
    Public Sub SendsAndReceivesPagerMessages()
        ' The user registers as itself, so every message sent from the pager comes back in. The
        ' Sent and Received lines of the same window can then be compared.
        Using p As New Phone()
            p.Register("frank")
            p.Type("remoteUri", "frank")
            p.Click("btnPager")
            Dim pager As Form = Phone.Pager("sip:frank@localhost")
            Assert.True(pager.Visible)
            Dim text As TextBox = Phone.FindIn(Of TextBox)(pager, Function(t) t.Name = "outgoingMessage")
            Dim send As Button = Phone.FindIn(Of Button)(pager, Function(b) b.Name = "btnSend")

            ' An empty send still disables the button while it is in flight and enables it again
            ' afterwards, but it logs nothing as sent.
            send.PerformClick()
            Assert.False(send.Enabled)
            Phone.PumpUntil(Function() send.Enabled)
            Assert.True(send.Enabled)
            Assert.Empty(Phone.Said(pager, "Sent"))

            text.Text = "hello"
            send.PerformClick()
            Phone.PumpUntil(Function() Phone.Said(pager, "Received").Length = 1)
            Assert.Equal({"hello"}, Phone.Said(pager, "Sent"))
            Assert.Equal({"hello"}, Phone.Said(pager, "Received"))
            ' A successful send clears the outgoing text box and leaves the button enabled.
            Assert.Equal("", text.Text)
            Assert.True(send.Enabled)

            text.Text = "are you there?"
            send.PerformClick()
            ' Closing the pager only hides it; the Form object stays usable. The next incoming
            ' message shows the same window again, with its history kept.
            pager.Close()
            Assert.False(pager.Visible)
            Phone.PumpUntil(Function() Phone.Said(pager, "Received").Length = 2)
            Assert.True(pager.Visible)
            Assert.Equal("are you there?", Phone.Said(pager, "Received")(1))
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheMessageThatTheSdkRefusesInAPagerError()
        Using p As New Phone()
            p.Online()
            p.Click("btnPager")
            Dim pager As Form = Phone.Pager("sip:@localhost")
            Dim send As Button = Phone.FindIn(Of Button)(pager, Function(b) b.Name = "btnSend")
            Phone.FindIn(Of TextBox)(pager, Function(t) t.Name = "outgoingMessage").Text = "hi"
            Dim box As Prompt = Phone.Answer("Pager error", "OK")
            send.PerformClick()
            Assert.Equal("invalid URI 'sip:@localhost'", box.Message)
            Assert.True(send.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsWhileTheFarEndTypes()
        Using p As New Phone()
            p.Register("grace")
            p.Type("remoteUri", "grace")
            p.Click("btnPager")
            Dim pager As Form = Phone.Pager("sip:grace@localhost")
            Dim status As Label = Phone.FindIn(Of Label)(pager, Function(l) l.Name = "status")
            Dim whileReceiving As String = Nothing
            ' The handler reads the pager's status label at the moment the message event fires.
            ' "Typing" there, and an empty label later, show the far end's typing notice came
            ' first and was then cleared.
            AddHandler p.Form.proxy.OnMessageReceived, Sub(sender, e) whileReceiving = status.Text
            Phone.FindIn(Of TextBox)(pager, Function(t) t.Name = "outgoingMessage").Text = "hi"
            Phone.FindIn(Of Button)(pager, Function(b) b.Name = "btnSend").PerformClick()
            Phone.PumpUntil(Function() Phone.Said(pager, "Received").Length = 1)
            Assert.Equal("Typing", whileReceiving)
            Assert.Equal("", status.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PlaysAWaveIntoTheSelectedCall()
        ' The wave holds 100 steps of 100 ms, ten seconds in all. For example, step 57 is 24576 +
        ' 7 × 128 = 25472.
        Dim file As String = Path.GetTempFileName()
        ' Levels 64-73 in the first five seconds and 192-201 in the next, a step each 100 ms.
        Phone.WriteWave(file, Enumerable.Range(0, 100).Select(Function(i) CShort(If(i < 50, 8192, 24576) + (i Mod 10) * 128)).ToArray())
        ' Takes the transmit meter, the first number in Levels, as an integer.
        Dim tx As Func(Of Phone, Integer) = Function(phone) CInt(phone.Levels().Split(" "c)(0))
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            Phone.PumpUntil(Function() p.Levels() <> "0 0")
            Dim microphone As String = p.Levels()
            p.Type("inWavFile", file)
            p.Click("btnPlay")
            ' A level under 100 means the first half is playing. Forward must jump into the second
            ' half (over 100), and Backward must come back to the first.
            Phone.PumpUntil(Function() tx(p) < 100)
            Assert.InRange(tx(p), 64, 73)
            p.Click("btnForward")
            Phone.PumpUntil(Function() tx(p) > 100)
            Assert.InRange(tx(p), 192, 201)
            p.Click("btnBackward")
            Phone.PumpUntil(Function() tx(p) < 100)
            Assert.InRange(tx(p), 64, 73)

            ' After pausing, 150 ms lets the meters settle. They must then stay unchanged for 400
            ' ms, and move again on the second Pause click.
            p.Click("btnPause")
            Phone.Pump(150)
            Dim paused As String = p.Levels()
            Phone.Pump(400)
            Assert.Equal(paused, p.Levels())
            p.Click("btnPause")
            Phone.PumpUntil(Function() p.Levels() <> paused)
            Assert.NotEqual(paused, p.Levels())

            ' Stopping playback gives the call back its microphone, so the meters return to the
            ' levels seen before Play.
            p.Click("btnStopPlay")
            Phone.PumpUntil(Function() p.Levels() = microphone)
            Assert.Equal(microphone, p.Levels())

            ' A missing file must be reported with its full path in the "PlayWave failed" box.
            p.Type("inWavFile", file & ".missing")
            Dim box As Prompt = Phone.Answer("PlayWave failed", "OK")
            p.Click("btnPlay")
            Assert.Equal("cannot read '" & file & ".missing'", box.Message)
        End Using
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub RecordsTheSelectedCall()
        Dim file As String = Path.GetTempFileName()
        Dim watch As New Stopwatch()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            p.Type("outWavFile", file)
            watch.Start()
            p.Click("btnRecord")
            Assert.Equal("Recording", p.Status)
            Phone.Pump(500)
            p.Click("btnStopRecord")
            watch.Stop()
        End Using
        ' Checks a 44-byte PCM WAV header. It skips the fmt size, format and channels (8 bytes),
        ' then the byte rate and block align (6 bytes), and reads 8000 Hz and 16 bits.
        Using reader As New BinaryReader(System.IO.File.OpenRead(file))
            Assert.Equal("RIFF", New String(reader.ReadChars(4)))
            Assert.Equal(reader.BaseStream.Length - 8, reader.ReadInt32())
            Assert.Equal("WAVEfmt ", New String(reader.ReadChars(8)))
            reader.ReadBytes(8)
            Assert.Equal(8000, reader.ReadInt32())
            reader.ReadBytes(6)
            Assert.Equal(16, reader.ReadInt16())
            Assert.Equal("data", New String(reader.ReadChars(4)))
            Dim data As Integer = reader.ReadInt32()
            Assert.Equal(reader.BaseStream.Length - 44, data)
            ' At 8000 Hz and 16 bits the recording grows 16 bytes a millisecond. The 500 ms pump
            ' therefore gives at least 8000 bytes, and the elapsed time × 16 is the most possible.
            Assert.InRange(data, 8000, watch.ElapsedMilliseconds * 16)
        End Using
        System.IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub MutesTheMicrophoneOrTheSpeaker()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            Phone.PumpUntil(Function() p.Levels() <> "0 0")
            Dim talking As String = p.Levels()
            Dim tx As String = talking.Split(" "c)(0)
            ' Each pair is a button and the levels expected after clicking it. Muting the recorder
            ' zeroes both meters, while muting the speaker zeroes only receive. A second click of
            ' either restores the talking levels.
            For Each change As String() In {({"btnMuteRec", "0 0"}), ({"btnMuteRec", talking}), ({"btnMuteSpk", tx & " 0"}), ({"btnMuteSpk", talking})}
                Dim levels As String = change(1)
                p.Click(change(0))
                Phone.PumpUntil(Function() p.Levels() = levels)
                Assert.Equal(levels, p.Levels())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Slide raises Scroll, so the form pushes the values into the voice settings. With volumes 25
    ''' and 40 both meters then settle at 64.
    ''' </summary>
    <Fact>
    Public Sub SetsTheMicrophoneAndSpeakerVolume()
        Using p As New Phone()
            p.Online()
            p.Connect("bob")
            p.Slide("microphoneVolume", 25)
            p.Slide("speakerVolume", 40)
            Assert.Equal(25, p.Form.proxy.VoiceSettings.MicVolume)
            Assert.Equal(40, p.Form.proxy.VoiceSettings.SpkVolume)
            Phone.PumpUntil(Function() p.Levels() = "64 64")
            Assert.Equal("64 64", p.Levels())
        End Using
    End Sub

    <Fact>
    Public Sub ChoosesTheAudioDevices()
        Using p As New Phone()
            p.Online()
            Dim settings As selvorix.VoiceSettings = p.Form.proxy.VoiceSettings
            Dim names As Object = Nothing, players As Object = Nothing, recorders As Object = Nothing
            settings.GetPlayers(names, players)
            settings.GetRecorders(names, recorders)
            p.Box(Of ComboBox)("speakers").SelectedIndex = 1
            p.Box(Of ComboBox)("recorders").SelectedIndex = 1
            Assert.Equal(players(1), settings.PlayerDevice)
            Assert.Equal(recorders(1), settings.RecorderDevice)
        End Using
    End Sub

    <Fact>
    Public Sub MetersTheSelectedCall()
        Using p As New Phone()
            p.CallMyself("judy")
            p.SelectRow(0)
            Phone.PumpUntil(Function() p.Levels() <> "0 0")
            Dim talking As String = p.Levels()
            Assert.NotEqual("0 0", talking)
            ' What one leg hears is what the other sends.
            p.SelectRow(1)
            p.Click("btnMuteRec")
            p.SelectRow(0)
            ' With the other leg's recorder muted, the selected leg keeps transmitting but
            ' receives nothing: its transmit level followed by 0.
            Dim heard As String = talking.Split(" "c)(0) & " 0"
            Phone.PumpUntil(Function() p.Levels() = heard)
            Assert.Equal(heard, p.Levels())
            p.Box(Of ListView)("callsList").SelectedItems.Clear()
            ' Clearing the selection zeroes the meters at once, with no pumping.
            Assert.Equal("0 0", p.Levels())
        End Using
    End Sub

    <Fact>
    Public Sub StoresVoiceSettingsOnOkOnly()
        Using p As New Phone()
            p.Online()
            Dim settings As selvorix.VoiceSettings = p.Form.proxy.VoiceSettings
            ' The dialog's only text box holds the echo tail. OK must store it and the three check
            ' boxes in the settings.
            Phone.Answer("Voice settings", "OK",
                Sub(f)
                    Phone.FindIn(Of TextBox)(f, Function(t) True).Text = "128"
                    Phone.FindIn(Of CheckBox)(f, Function(c) c.Text = "AGC").Checked = True
                    Phone.FindIn(Of CheckBox)(f, Function(c) c.Text = "Noise reduction").Checked = True
                    Phone.FindIn(Of CheckBox)(f, Function(c) c.Text = "De-reverb").Checked = True
                End Sub)
            p.Click("btnSettings")
            Assert.Equal({128, True, True, True}, New Object() {settings.EchoTail, settings.AgcEnabled, settings.DenoiseEnabled, settings.DereverbEnabled})

            ' Edits made before Cancel must not reach the settings, so the values stored by the OK
            ' above remain.
            Phone.Answer("Voice settings", "Cancel",
                Sub(f)
                    Phone.FindIn(Of TextBox)(f, Function(t) True).Text = "64"
                    Phone.FindIn(Of CheckBox)(f, Function(c) c.Text = "AGC").Checked = False
                End Sub)
            p.Click("btnSettings")
            Assert.Equal({128, True}, New Object() {settings.EchoTail, settings.AgcEnabled})
        End Using
    End Sub

    <Fact>
    Public Sub SetsACodecPriority()
        Using p As New Phone()
            p.Online()
            Dim shown As String() = Nothing
            Phone.Answer("Codecs", "OK",
                Sub(f)
                    Dim list As ListView = Phone.FindIn(Of ListView)(f, Function(l) True)
                    list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "GSM").Selected = True
                    Phone.Answer("GSM", "OK", Sub(s) Phone.FindIn(Of NumericUpDown)(s, Function(n) True).Value = 255)
                    Phone.FindIn(Of Button)(f, Function(b) b.Text = "Set priority...").PerformClick()
                    shown = list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToArray()
                End Sub)
            p.Click("btnCodecs")
            ' Four codecs are listed, and priority 255 moves GSM to the top.
            Assert.Equal(4, shown.Length)
            Assert.Equal("GSM 255", shown(0))
        End Using
    End Sub

    <Fact>
    Public Sub DeclinesCallsWhileNotToBeDisturbed()
        Using p As New Phone()
            p.Register("kim")
            Dim codes As New List(Of Integer)
            AddHandler p.Form.proxy.OnTerminated, Sub(sender, e) codes.Add(e.code)
            Dim prompt As Prompt = Phone.Answer("Incoming call", "No")
            p.Box(Of CheckBox)("btnDnd").Checked = True
            p.Dial("kim")
            Phone.PumpUntil(Function() codes.Count = 1)
            Assert.Equal({486}, codes)
            Assert.Empty(p.Rows())
            Assert.False(prompt.Shown)

            p.Box(Of CheckBox)("btnDnd").Checked = False
            p.Dial("kim")
            Phone.PumpUntil(Function() codes.Count = 3)
            Assert.True(prompt.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsEachStateInTheStatusStrip()
        Dim file As String = Path.GetTempFileName()
        Using p As New Phone()
            Dim label As ToolStripItem = p.Box(Of StatusStrip)("mainStatusStrip").Items(0)
            Dim states As New List(Of String) From {label.Text}
            AddHandler label.TextChanged, Sub(sender, e) states.Add(label.Text)
            p.Register("leo")
            p.Connect("bob")
            p.Type("outWavFile", file)
            p.Click("btnRecord")
            p.Click("btnUnregister")
            Phone.PumpUntil(Function() p.Status = "Unregistered")
            p.Click("btnOnline")
            Assert.Equal({"Offline", "Created", "Registered", "Recording", "Unregistered", "Destroyed"}, states)
        End Using
        System.IO.File.Delete(file)
    End Sub
End Class
