' Drives a SIP softphone through the proxy control. startup opens a transport and starts the
' agent, the buttons act on every call selected in callsList, and the control's events add,
' rewrite or remove rows in that list. Each row's Name holds the call id as decimal text:
' updateLine writes it, and toInt reads it back, which is how the button handlers and removeLine
' find a call. The callId field and the timer together show the audio levels of one selected call.
' The initialized flag gates startup and shutdown so that each runs only from the opposite state.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class MainForm
    ''' <summary>
    ''' Id of the call whose levels timer_Tick polls. A value of -1 means no call, and every
    ''' negative value stops polling. It is set by the list selection and cleared by shutdown,
    ''' startup and the termination of that call.
    ''' </summary>
    Private callId As Integer = -1
    ''' <summary>
    ''' Becomes True only after AddTransport succeeds in startup, and returns to False at the start
    ''' of shutdown. btnOnline uses it to choose between the two.
    ''' </summary>
    Private initialized As Boolean = False

    Sub New()
        MyBase.New
        Me.InitializeComponent

        ' The order of these two entries must match the Case values in getTransport: index 0 is
        ' UDP and index 1 is TCP.
        Me.transport.Items.Add("UDP")
        Me.transport.Items.Add("TCP")
        Me.transport.SelectedIndex = 0
    End Sub

    Private Sub btn0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn0.Click
        ' Each keypad button sends one DTMF character to every selected call through handleDigit.
        ' The letter keys send lowercase a to d.
        handleDigit("0")
    End Sub

    Private Sub btn1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn1.Click
        handleDigit("1")
    End Sub

    Private Sub btn2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn2.Click
        handleDigit("2")
    End Sub

    Private Sub btn3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn3.Click
        handleDigit("3")
    End Sub

    Private Sub btn4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn4.Click
        handleDigit("4")
    End Sub

    Private Sub btn5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn5.Click
        handleDigit("5")
    End Sub

    Private Sub btn6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn6.Click
        handleDigit("6")
    End Sub

    Private Sub btn7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn7.Click
        handleDigit("7")
    End Sub

    Private Sub btn8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn8.Click
        handleDigit("8")
    End Sub

    Private Sub btn9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn9.Click
        handleDigit("9")
    End Sub

    Private Sub btnA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnA.Click
        handleDigit("a")
    End Sub

    Private Sub btnB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnB.Click
        handleDigit("b")
    End Sub

    Private Sub btnBackward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBackward.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Dim item_id As Integer = MainForm.toInt(item.Name)
                ' Moves playback on each selected call by -5000. btnForward makes the same call
                ' with 5000, so only the sign sets the direction.
                Me.proxy.CallMaker.RewindWave(item_id, -5000)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnC.Click
        handleDigit("c")
    End Sub

    Private Sub btnCodecs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCodecs.Click
        ' The codecs dialog gets the same proxy instance, so any changes it makes act on the
        ' running agent.
        Dim wnd As CodecsForm = New CodecsForm(Me.proxy)
        wnd.ShowDialog(Me)
    End Sub

    Private Sub btnD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnD.Click
        handleDigit("d")
    End Sub

    Private Sub btnDial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDial.Click
        Try
            ' The URI is built from the typed remote ID and the registrar text; for example, "100"
            ' becomes "sip:100@" followed by that text.
            Dim uri As String = createUri(Me.remoteUri.Text)
            ' The returned id becomes the row key. The row shows the remote ID until
            ' OnConnected rewrites it with the contact.
            Dim line_id As Integer = Me.proxy.CallMaker.Invite(uri)
            ' updateLine is passed an empty contact, so the row text falls back to the remote ID
            ' typed in the box.
            updateLine(line_id, Me.remoteUri.Text, "", "Dialing...")
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnDnd_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btnDnd.CheckedChanged
        ' 486 is the SIP "Busy Here" response code. Checking the box sets it on the call maker,
        ' and unchecking it sets 0.
        Dim code As Integer = IIf(Me.btnDnd.Checked, 486, 0)
        Me.proxy.CallMaker.DndCode = code
    End Sub

    Private Sub btnForward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnForward.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Dim item_id As Integer = MainForm.toInt(item.Name)
                Me.proxy.CallMaker.RewindWave(item_id, 5000)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnHangup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHangup.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                ' Hangup only asks the agent to end the call. The row goes away later, when
                ' OnTerminated calls removeLine with the same id.
                Me.proxy.CallMaker.Hangup(MainForm.toInt(item.Name))
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnHold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHold.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Me.proxy.CallMaker.Hold(MainForm.toInt(item.Name))
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnMuteRec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMuteRec.Click
        For Each item As ListViewItem In Me.callsList.SelectedItems
            With Me.proxy.VoiceSettings
                Dim item_id As Integer = MainForm.toInt(item.Name)
                ' Each selected line is toggled on its own, so a mixed selection flips each line
                ' from its own current state instead of making them all the same.
                Dim state As Boolean = .GetMuteLineMic(item_id)
                .MuteLineMic(item_id, Not state)
            End With
        Next
        ' Refreshes the mute buttons from the last selected line after the toggles are applied.
        updateMuteStatus()
    End Sub

    Private Sub btnMuteSpk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMuteSpk.Click
        For Each item As ListViewItem In Me.callsList.SelectedItems
            With Me.proxy.VoiceSettings
                Dim item_id As Integer = MainForm.toInt(item.Name)
                Dim state As Boolean = .GetMuteLineSpk(item_id)
                .MuteLineSpk(item_id, Not state)
            End With
        Next
        updateMuteStatus()
    End Sub

    Private Sub btnOnline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOnline.Click
        If Me.isInitialized Then
            Me.shutdown()
        Else
            Me.startup()
        End If
    End Sub

    Private Sub btnPager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPager.Click
        Dim uri As String = createUri(Me.remoteUri.Text)
        ' The pager window gets the URI built the same way as for dialing, from the remote ID box.
        PagerForm.Show(Me.proxy, uri)
    End Sub

    Private Sub btnPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPause.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Dim item_id As Integer = MainForm.toInt(item.Name)
                ' The new state is the inverse of the current one.
                Dim state As Boolean = Me.proxy.CallMaker.get_IsWavePaused(item_id)
                Me.proxy.CallMaker.PauseWave(item_id, Not state)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Dim item_id As Integer = MainForm.toInt(item.Name)
                ' Every selected call plays the same file, the path typed in inWavFile.
                Me.proxy.CallMaker.PlayWave(item_id, Me.inWavFile.Text)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnPound_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPound.Click
        handleDigit("#")
    End Sub

    Private Sub btnRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecord.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Me.proxy.CallMaker.StartRecording(MainForm.toInt(item.Name), Me.outWavFile.Text)
                ' The status label is written once per selected call, so it reads "Recording" only
                ' if at least one StartRecording call succeeded.
                updateStatus("Recording")
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click
        Try
            ' Domain is set on the registrator before Register is called, so the request uses the
            ' current realm text.
            Me.proxy.Registrator.Domain = Me.realm.Text
            ' The first argument is the text of the form's Registrator control, not the SDK
            ' registrator object set on the line above.
            Me.proxy.Registrator.Register(Registrator.Text, Me.userId.Text, Me.password.Text, Me.displayName.Text)
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnReInvite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReInvite.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Me.proxy.CallMaker.Reinvite(MainForm.toInt(item.Name))
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSettings.Click
        Try
            Dim settingsForm As Form = New VoiceSettingsForm(Me.proxy.VoiceSettings)
            settingsForm.ShowDialog(Me)
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnStar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStar.Click
        handleDigit("*")
    End Sub

    Private Sub btnStopPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopPlay.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Dim item_id As Integer = MainForm.toInt(item.Name)
                Me.proxy.CallMaker.StopWave(item_id)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnStopRecord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStopRecord.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                Me.proxy.CallMaker.StopRecording(MainForm.toInt(item.Name))
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnTransfer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTransfer.Click
        Try
            For Each item As ListViewItem In Me.callsList.SelectedItems
                ' A new dialog opens for each selected call, so several selected calls can each be
                ' sent to a different target. Cancelling skips only that call.
                Dim dlg As New GetRemoteForm
                Dim result As DialogResult = dlg.ShowDialog(Me)
                If result = Windows.Forms.DialogResult.OK Then
                    Dim uri As String = createUri(dlg.RemoteId)
                    Me.proxy.CallMaker.Transfer(MainForm.toInt(item.Name), uri)
                End If
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub btnUnregister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnregister.Click
        Try
            Me.proxy.Registrator.Unregister()
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub callsList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles callsList.SelectedIndexChanged
        ' Resets callId and both level bars first. A selection that has become empty then stops
        ' polling and does not leave stale levels on screen.
        callId = -1
        txLevel.Value = 0
        rxLevel.Value = 0
        For Each item As ListViewItem In Me.callsList.SelectedItems
            ' With several rows selected, the last one in SelectedItems order becomes the call
            ' whose levels are shown.
            callId = MainForm.toInt(item.Name)
        Next
        updateMuteStatus()
    End Sub

    Private Function createUri(ByVal id As String) As String
        ' Builds "sip:<id>@<Registrator text>". The id is inserted as given, without trimming or
        ' escaping.
        Return "sip:" + id + "@" + Me.Registrator.Text
    End Function

    Private Function getTransport() As Integer
        ' Any index other than 0 or 1, including -1 when nothing is selected, falls through to
        ' UDP.
        Select Case Me.transport.SelectedIndex
            Case 0
                Return selvorix.Transport.Udp
            Case 1
                Return selvorix.Transport.Tcp
        End Select
        Return selvorix.Transport.Udp
    End Function

    Private Sub handleDigit(ByVal digit As String)
        Try
            Dim item As ListViewItem
            For Each item In Me.callsList.SelectedItems
                Dim line_id As Integer = MainForm.toInt(item.Name)
                ' SendDtmf is called once for each selected row. If it fails on one call, the loop
                ' stops there and later calls get no digit.
                Me.proxy.CallMaker.SendDtmf(line_id, digit)
            Next
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Function isInitialized() As Boolean
        Return Me.initialized
    End Function

    Private Sub microphoneVolume_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles microphoneVolume.Scroll
        Try
            ' TrackBar raises Scroll only for user moves, so the value that startup writes into
            ' this control is not sent back to the agent.
            Me.proxy.VoiceSettings.MicVolume = Me.microphoneVolume.Value
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub recorders_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles recorders.SelectedIndexChanged
        Try
            Dim recorderNames As Object
            Dim recorderIds As Object
            ' The device list is queried again, and the selected index is assumed to line up with
            ' the order of names that startup placed in the combo box.
            Me.proxy.VoiceSettings.GetRecorders(recorderNames, recorderIds)
            Dim index As Integer = Me.recorders.SelectedIndex
            ' Setting SelectedIndex = 0 in startup also lands here, so the first recorder becomes
            ' the active device as soon as the list is filled.
            Me.proxy.VoiceSettings.RecorderDevice = CType(recorderIds, Integer())(index)
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub removeLine(ByVal callId As Integer)
        Dim item As ListViewItem
        ' Find matches on the Name key, which updateLine sets to the call id. It returns an array,
        ' so rows can be removed while it is being looped over.
        For Each item In Me.callsList.Items.Find(callId.ToString, True)
            Me.callsList.Items.Remove(item)
        Next item
    End Sub

    Friend Sub showError(ByVal ex As COMException)
        ' The message box body is the agent's LastError text, and the COMException message becomes
        ' the title.
        MessageBox.Show(Me.proxy.LastError, ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub shutdown()
        If Me.isInitialized Then
            ' State is cleared and the timer stopped before proxy.Shutdown. If Shutdown throws,
            ' the form is still treated as offline, but the button text is not changed back.
            Me.initialized = False
            Me.callId = -1
            Me.timer.Stop()
            updateStatus("Destroyed")
            Try
                Me.proxy.Shutdown()
                Me.btnOnline.Text = "&Online"
            Catch ex As COMException
                showError(ex)
            End Try
        End If
    End Sub

    Private Sub speakers_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles speakers.SelectedIndexChanged
        Try
            Dim playerNames As Object
            Dim playerIds As Object
            ' Same pattern as recorders_SelectedIndexChanged: the id at the selected index becomes
            ' PlayerDevice, which also runs when startup selects index 0.
            Me.proxy.VoiceSettings.GetPlayers(playerNames, playerIds)
            Dim index As Integer = Me.speakers.SelectedIndex
            Me.proxy.VoiceSettings.PlayerDevice = CType(playerIds, Integer())(index)
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub speakerVolume_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles speakerVolume.Scroll
        Try
            Me.proxy.VoiceSettings.SpkVolume = Me.speakerVolume.Value
        Catch ex As COMException
            showError(ex)
        End Try
    End Sub

    Private Sub startup()
        ' If AddTransport throws, initialized is still False, so the shutdown call in the handlers
        ' below does nothing.
        If Not Me.isInitialized Then
            Me.callId = -1
            Try
                Dim transport As Integer = getTransport()
                ' Text that is not an integer makes toInt raise an exception that is not a
                ' COMException, so the second handler below shows its message.
                Me.proxy.AddTransport(transport, toInt(Me.sipPort.Text))
                ' From here on the SDK holds the port, so a failure below must shut it down.
                Me.initialized = True
                ' The port returned by FindPort is passed to Startup as its first argument, and
                ' the transport chosen above is passed again as its second.
                Dim port As Integer = Me.proxy.FindPort(3000, 7000, selvorix.PortType.Rtp, 2)
                Me.proxy.Startup(port, transport, Me.outboundProxy.Text, Me.stunServer.Text)
                ' -- speakers
                Dim playerNames As Object, playerIds As Object
                Me.speakers.Items.Clear()
                Me.proxy.VoiceSettings.GetPlayers(playerNames, playerIds)
                Dim name As String
                For Each name In CType(playerNames, String())
                    Me.speakers.Items.Add(name)
                Next
                ' Selecting index 0 fires speakers_SelectedIndexChanged, which sets the player
                ' device. If there are no devices, this line throws an exception that is not a
                ' COMException, and the second handler shuts down.
                Me.speakers.SelectedIndex = 0
                ' -- recorders
                Dim recorderNames As Object, recorderIds As Object
                Me.recorders.Items.Clear()
                Me.proxy.VoiceSettings.GetRecorders(recorderNames, recorderIds)
                For Each name In CType(recorderNames, String())
                    Me.recorders.Items.Add(name)
                Next
                ' Same as for the speakers: this selection fires recorders_SelectedIndexChanged
                ' and sets the recorder device.
                Me.recorders.SelectedIndex = 0
                ' --
                Me.timer.Start()
                Me.btnOnline.Text = "&Offline"
                Me.updateStatus("Created")
                ' The volume bars are set from the agent's current values. If either value is
                ' outside the bar's range, the general handler below takes the form offline.
                Me.microphoneVolume.Value = Me.proxy.VoiceSettings.MicVolume
                Me.speakerVolume.Value = Me.proxy.VoiceSettings.SpkVolume
            Catch ex As COMException
                Me.shutdown()
                Me.showError(ex)
            Catch ex As Exception
                Me.shutdown()
                MessageBox.Show(ex.Message, "Online error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        ' Levels are polled only while a call is selected and has not ended. Otherwise the bars
        ' keep their last values.
        If callId >= 0 Then
            Try
                Dim rxLevel As Integer, txLevel As Integer
                ' GetLevels fills tx before rx. The local variables hide the form's bars of the
                ' same names, so Me. is needed to reach the controls.
                Me.proxy.CallMaker.GetLevels(callId, txLevel, rxLevel)
                Me.txLevel.Value = txLevel
                Me.rxLevel.Value = rxLevel
            Catch ex As COMException
                showError(ex)
            End Try
        End If
    End Sub

    Friend Shared Function toInt(ByVal [text] As String) As Integer
        ' Uses the Integer type converter, which throws for text it cannot parse. Row names are
        ' always written from an Integer by updateLine, so values read from callsList round-trip.
        Return CType(TypeDescriptor.GetConverter(GetType(Integer)).ConvertFrom([text]), Integer)
    End Function

    Private Sub updateLine(ByVal callId As Integer, ByVal remoteUri As String, ByVal contact As String, ByVal status As String)
        ' Any existing row for this id is removed first, so each call has at most one row. A row
        ' rewritten by OnConnected moves to the end of the list.
        Me.removeLine(callId)
        Dim item As ListViewItem = New ListViewItem
        item.Name = callId.ToString
        ' For example, a dialed call shows the typed ID "100" with status "Dialing...". When
        ' OnConnected supplies a non-empty contact, the same row is rebuilt to show that contact
        ' with status "Connected".
        item.Text = If(contact = "", remoteUri, contact)
        item.SubItems.Add(status)
        Me.callsList.Items.Add(item)
    End Sub

    Private Sub updateMuteStatus()
        Dim settings As selvorix.VoiceSettings = Me.proxy.VoiceSettings
        Dim callId As Integer = -1
        Dim item As ListViewItem
        ' Like callsList_SelectedIndexChanged, takes the last selected row's id, or -1 when
        ' nothing is selected.
        For Each item In Me.callsList.SelectedItems
            callId = MainForm.toInt(item.Name)
        Next
        If callId >= 0 Then
            If settings.GetMuteLineSpk(callId) Then
                Me.btnMuteSpk.Image = Nothing
            Else
                Me.btnMuteSpk.Image = Nothing
            End If
            If settings.GetMuteLineMic(callId) Then
                Me.btnMuteRec.Image = Nothing
            Else
                Me.btnMuteRec.Image = Nothing
            End If
        Else
            Me.btnMuteSpk.Image = Nothing
            Me.btnMuteRec.Image = Nothing
        End If
    End Sub

    Private Sub updateStatus(ByVal status As String)
        Me.statusToolStripLabel.Text = status
    End Sub

    Private Sub proxy_OnRegistered(ByVal sender As Object, ByVal e As EventArgs) Handles proxy.OnRegistered
        updateStatus("Registered")
    End Sub

    Private Sub proxy_OnConnected(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnConnectedEvent) Handles proxy.OnConnected
        ' updateLine replaces the "Dialing..." or "Calling..." row that has the same call id.
        Me.updateLine(e.callId, e.remoteUri, e.contact, "Connected")
    End Sub

    Private Sub proxy_OnMessageReceived(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnMessageReceivedEvent) Handles proxy.OnMessageReceived
        ' Incoming messages reuse the pager window, labelled "Received", with the sender URI and
        ' the message body.
        PagerForm.Show(Me.proxy, e.fromUri, e.body, "Received")
    End Sub

    Private Sub proxy_OnUnregistered(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles proxy.OnUnregistered
        updateStatus("Unregistered")
    End Sub

    Private Sub proxy_OnTerminated(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnTerminatedEvent) Handles proxy.OnTerminated
        ' Stops the timer polling a call that no longer exists. Rows for other calls do not affect
        ' callId.
        If Me.callId = e.callId Then
            Me.callId = -1
        End If
        Me.removeLine(e.callId)
    End Sub

    Private Sub proxy_OnDtmf(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnDtmfEvent) Handles proxy.OnDtmf
        ' Received DTMF digits are shown through the pager window, labelled "DTMF".
        PagerForm.Show(Me.proxy, e.remoteUri, e.dtmf, "DTMF")
    End Sub

    Private Sub proxy_OnIncomingCall(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnIncomingCallEvent) Handles proxy.OnIncomingCall
        ' The row appears before the prompt, so the incoming call is listed while the modal
        ' message box waits for an answer.
        Me.updateLine(e.callId, e.remoteUri, e.contact, "Calling...")
        Dim dr As DialogResult = MessageBox.Show(e.contact, "Incoming call", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If DialogResult.Yes = dr Then
            Me.proxy.CallMaker.Accept(e.callId)
        Else
            ' 603 is the SIP "Decline" response code, sent when the user answers No.
            Me.proxy.CallMaker.Decline(e.callId, 603)
        End If
    End Sub

    Private Sub proxy_OnRegistrationFailed(ByVal sender As System.Object, ByVal e As Axselvorix._IUserAgentEvents_OnRegistrationFailedEvent) Handles proxy.OnRegistrationFailed
        ' Only the status label changes. The failed registration has no effect on the call list or
        ' on the initialized state.
        updateStatus("Registration failed")
    End Sub

End Class
