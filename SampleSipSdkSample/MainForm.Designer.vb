Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Me.components IsNot Nothing Then
            Me.components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.label1 = New System.Windows.Forms.Label
        Me.sipPort = New System.Windows.Forms.TextBox
        Me.transport = New System.Windows.Forms.ComboBox
        Me.btnOnline = New System.Windows.Forms.Button
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.Registrator = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.displayName = New System.Windows.Forms.TextBox
        Me.label14 = New System.Windows.Forms.Label
        Me.btnUnregister = New System.Windows.Forms.Button
        Me.btnRegister = New System.Windows.Forms.Button
        Me.password = New System.Windows.Forms.TextBox
        Me.userId = New System.Windows.Forms.TextBox
        Me.realm = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.proxy = New Axselvorix.AxUserAgent
        Me.outboundProxy = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.remoteUri = New System.Windows.Forms.TextBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.btnDnd = New System.Windows.Forms.CheckBox
        Me.btnMuteRec = New System.Windows.Forms.Button
        Me.btnMuteSpk = New System.Windows.Forms.Button
        Me.btnSettings = New System.Windows.Forms.Button
        Me.btnCodecs = New System.Windows.Forms.Button
        Me.btnTransfer = New System.Windows.Forms.Button
        Me.btnReInvite = New System.Windows.Forms.Button
        Me.btnHold = New System.Windows.Forms.Button
        Me.btnPager = New System.Windows.Forms.Button
        Me.txLevel = New System.Windows.Forms.ProgressBar
        Me.btnHangup = New System.Windows.Forms.Button
        Me.label8 = New System.Windows.Forms.Label
        Me.btnDial = New System.Windows.Forms.Button
        Me.rxLevel = New System.Windows.Forms.ProgressBar
        Me.callsList = New System.Windows.Forms.ListView
        Me.columnContact = New System.Windows.Forms.ColumnHeader
        Me.columnStatus = New System.Windows.Forms.ColumnHeader
        Me.label7 = New System.Windows.Forms.Label
        Me.timer = New System.Windows.Forms.Timer(Me.components)
        Me.label9 = New System.Windows.Forms.Label
        Me.inWavFile = New System.Windows.Forms.TextBox
        Me.btnBackward = New System.Windows.Forms.Button
        Me.btnForward = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnStopPlay = New System.Windows.Forms.Button
        Me.label10 = New System.Windows.Forms.Label
        Me.outWavFile = New System.Windows.Forms.TextBox
        Me.btnRecord = New System.Windows.Forms.Button
        Me.btnStopRecord = New System.Windows.Forms.Button
        Me.btn1 = New System.Windows.Forms.Button
        Me.btn2 = New System.Windows.Forms.Button
        Me.btn3 = New System.Windows.Forms.Button
        Me.btnA = New System.Windows.Forms.Button
        Me.btn4 = New System.Windows.Forms.Button
        Me.btn5 = New System.Windows.Forms.Button
        Me.btn6 = New System.Windows.Forms.Button
        Me.btnB = New System.Windows.Forms.Button
        Me.btn7 = New System.Windows.Forms.Button
        Me.btn8 = New System.Windows.Forms.Button
        Me.btn9 = New System.Windows.Forms.Button
        Me.btnC = New System.Windows.Forms.Button
        Me.btnStar = New System.Windows.Forms.Button
        Me.btn0 = New System.Windows.Forms.Button
        Me.btnPound = New System.Windows.Forms.Button
        Me.btnD = New System.Windows.Forms.Button
        Me.speakers = New System.Windows.Forms.ComboBox
        Me.recorders = New System.Windows.Forms.ComboBox
        Me.label11 = New System.Windows.Forms.Label
        Me.label12 = New System.Windows.Forms.Label
        Me.speakerVolume = New System.Windows.Forms.TrackBar
        Me.microphoneVolume = New System.Windows.Forms.TrackBar
        Me.label13 = New System.Windows.Forms.Label
        Me.stunServer = New System.Windows.Forms.TextBox
        Me.mainStatusStrip = New System.Windows.Forms.StatusStrip
        Me.statusToolStripLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.groupBox1.SuspendLayout()
        CType(Me.proxy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox2.SuspendLayout()
        CType(Me.speakerVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.microphoneVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainStatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(12, 15)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(48, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = "SIP port:"
        '
        'sipPort
        '
        Me.sipPort.Location = New System.Drawing.Point(66, 12)
        Me.sipPort.Name = "sipPort"
        Me.sipPort.Size = New System.Drawing.Size(100, 20)
        Me.sipPort.TabIndex = 1
        Me.sipPort.Text = "5060"
        '
        'transport
        '
        Me.transport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.transport.FormattingEnabled = True
        Me.transport.Location = New System.Drawing.Point(185, 40)
        Me.transport.Name = "transport"
        Me.transport.Size = New System.Drawing.Size(93, 21)
        Me.transport.TabIndex = 2
        '
        'btnOnline
        '
        Me.btnOnline.Location = New System.Drawing.Point(288, 39)
        Me.btnOnline.Name = "btnOnline"
        Me.btnOnline.Size = New System.Drawing.Size(75, 23)
        Me.btnOnline.TabIndex = 5
        Me.btnOnline.Text = "Online"
        Me.btnOnline.UseVisualStyleBackColor = True
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.Registrator)
        Me.groupBox1.Controls.Add(Me.Label15)
        Me.groupBox1.Controls.Add(Me.displayName)
        Me.groupBox1.Controls.Add(Me.label14)
        Me.groupBox1.Controls.Add(Me.btnUnregister)
        Me.groupBox1.Controls.Add(Me.btnRegister)
        Me.groupBox1.Controls.Add(Me.password)
        Me.groupBox1.Controls.Add(Me.userId)
        Me.groupBox1.Controls.Add(Me.realm)
        Me.groupBox1.Controls.Add(Me.label5)
        Me.groupBox1.Controls.Add(Me.label3)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Location = New System.Drawing.Point(12, 72)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(363, 100)
        Me.groupBox1.TabIndex = 4
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Registration"
        '
        'Registrator
        '
        Me.Registrator.Location = New System.Drawing.Point(67, 73)
        Me.Registrator.Name = "Registrator"
        Me.Registrator.Size = New System.Drawing.Size(87, 20)
        Me.Registrator.TabIndex = 11
        Me.Registrator.Text = "localhost"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Registrar:"
        '
        'displayName
        '
        Me.displayName.Location = New System.Drawing.Point(251, 47)
        Me.displayName.Name = "displayName"
        Me.displayName.Size = New System.Drawing.Size(100, 20)
        Me.displayName.TabIndex = 9
        '
        'label14
        '
        Me.label14.AutoSize = True
        Me.label14.Location = New System.Drawing.Point(170, 50)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(73, 13)
        Me.label14.TabIndex = 8
        Me.label14.Text = "Display name:"
        '
        'btnUnregister
        '
        Me.btnUnregister.Location = New System.Drawing.Point(276, 73)
        Me.btnUnregister.Name = "btnUnregister"
        Me.btnUnregister.Size = New System.Drawing.Size(75, 23)
        Me.btnUnregister.TabIndex = 7
        Me.btnUnregister.Text = "&Unregister"
        Me.btnUnregister.UseVisualStyleBackColor = True
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(191, 73)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 6
        Me.btnRegister.Text = "&Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'password
        '
        Me.password.Location = New System.Drawing.Point(251, 19)
        Me.password.Name = "password"
        Me.password.Size = New System.Drawing.Size(100, 20)
        Me.password.TabIndex = 5
        Me.password.UseSystemPasswordChar = True
        '
        'userId
        '
        Me.userId.Location = New System.Drawing.Point(54, 19)
        Me.userId.Name = "userId"
        Me.userId.Size = New System.Drawing.Size(100, 20)
        Me.userId.TabIndex = 3
        '
        'realm
        '
        Me.realm.Location = New System.Drawing.Point(52, 47)
        Me.realm.Name = "realm"
        Me.realm.Size = New System.Drawing.Size(102, 20)
        Me.realm.TabIndex = 1
        Me.realm.Text = "localhost"
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(170, 22)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(56, 13)
        Me.label5.TabIndex = 4
        Me.label5.Text = "Password:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(6, 22)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(46, 13)
        Me.label3.TabIndex = 2
        Me.label3.Text = "User ID:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(6, 50)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(40, 13)
        Me.label2.TabIndex = 0
        Me.label2.Text = "&Realm:"
        '
        'proxy
        '
        Me.proxy.Enabled = True
        Me.proxy.Location = New System.Drawing.Point(152, 463)
        Me.proxy.Name = "proxy"
        Me.proxy.OcxState = CType(resources.GetObject("proxy.OcxState"), System.Windows.Forms.AxHost.State)
        Me.proxy.Size = New System.Drawing.Size(35, 29)
        Me.proxy.TabIndex = 43
        Me.proxy.Visible = False
        '
        'outboundProxy
        '
        Me.outboundProxy.Location = New System.Drawing.Point(273, 12)
        Me.outboundProxy.Name = "outboundProxy"
        Me.outboundProxy.Size = New System.Drawing.Size(87, 20)
        Me.outboundProxy.TabIndex = 4
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(182, 15)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(85, 13)
        Me.label4.TabIndex = 3
        Me.label4.Text = "Outbound proxy:"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(6, 22)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(61, 13)
        Me.label6.TabIndex = 0
        Me.label6.Text = "Remote ID:"
        '
        'remoteUri
        '
        Me.remoteUri.Location = New System.Drawing.Point(91, 19)
        Me.remoteUri.Name = "remoteUri"
        Me.remoteUri.Size = New System.Drawing.Size(129, 20)
        Me.remoteUri.TabIndex = 1
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnDnd)
        Me.groupBox2.Controls.Add(Me.btnMuteRec)
        Me.groupBox2.Controls.Add(Me.btnMuteSpk)
        Me.groupBox2.Controls.Add(Me.btnSettings)
        Me.groupBox2.Controls.Add(Me.btnCodecs)
        Me.groupBox2.Controls.Add(Me.btnTransfer)
        Me.groupBox2.Controls.Add(Me.btnReInvite)
        Me.groupBox2.Controls.Add(Me.btnHold)
        Me.groupBox2.Controls.Add(Me.btnPager)
        Me.groupBox2.Controls.Add(Me.txLevel)
        Me.groupBox2.Controls.Add(Me.btnHangup)
        Me.groupBox2.Controls.Add(Me.label8)
        Me.groupBox2.Controls.Add(Me.btnDial)
        Me.groupBox2.Controls.Add(Me.rxLevel)
        Me.groupBox2.Controls.Add(Me.callsList)
        Me.groupBox2.Controls.Add(Me.label7)
        Me.groupBox2.Controls.Add(Me.remoteUri)
        Me.groupBox2.Controls.Add(Me.label6)
        Me.groupBox2.Location = New System.Drawing.Point(12, 178)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(360, 237)
        Me.groupBox2.TabIndex = 6
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Call maker"
        '
        'btnDnd
        '
        Me.btnDnd.AutoSize = True
        Me.btnDnd.Location = New System.Drawing.Point(9, 210)
        Me.btnDnd.Name = "btnDnd"
        Me.btnDnd.Size = New System.Drawing.Size(85, 17)
        Me.btnDnd.TabIndex = 17
        Me.btnDnd.Text = "Don't disturb"
        Me.btnDnd.UseVisualStyleBackColor = True
        '
        'btnMuteRec
        '
        Me.btnMuteRec.Location = New System.Drawing.Point(120, 153)
        Me.btnMuteRec.Name = "btnMuteRec"
        Me.btnMuteRec.Size = New System.Drawing.Size(40, 18)
        Me.btnMuteRec.TabIndex = 16
        Me.btnMuteRec.UseVisualStyleBackColor = True
        '
        'btnMuteSpk
        '
        Me.btnMuteSpk.Location = New System.Drawing.Point(27, 153)
        Me.btnMuteSpk.Name = "btnMuteSpk"
        Me.btnMuteSpk.Size = New System.Drawing.Size(40, 18)
        Me.btnMuteSpk.TabIndex = 15
        Me.btnMuteSpk.UseVisualStyleBackColor = True
        '
        'btnSettings
        '
        Me.btnSettings.Location = New System.Drawing.Point(110, 206)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(75, 23)
        Me.btnSettings.TabIndex = 14
        Me.btnSettings.Text = "&Settings..."
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnCodecs
        '
        Me.btnCodecs.Location = New System.Drawing.Point(191, 206)
        Me.btnCodecs.Name = "btnCodecs"
        Me.btnCodecs.Size = New System.Drawing.Size(75, 23)
        Me.btnCodecs.TabIndex = 8
        Me.btnCodecs.Text = "Codecs..."
        Me.btnCodecs.UseVisualStyleBackColor = True
        '
        'btnTransfer
        '
        Me.btnTransfer.Location = New System.Drawing.Point(272, 148)
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(75, 23)
        Me.btnTransfer.TabIndex = 2
        Me.btnTransfer.Text = "&Transfer..."
        Me.btnTransfer.UseVisualStyleBackColor = True
        '
        'btnReInvite
        '
        Me.btnReInvite.Location = New System.Drawing.Point(273, 177)
        Me.btnReInvite.Name = "btnReInvite"
        Me.btnReInvite.Size = New System.Drawing.Size(75, 23)
        Me.btnReInvite.TabIndex = 13
        Me.btnReInvite.Text = "Un-Hold"
        Me.btnReInvite.UseVisualStyleBackColor = True
        '
        'btnHold
        '
        Me.btnHold.Location = New System.Drawing.Point(192, 177)
        Me.btnHold.Name = "btnHold"
        Me.btnHold.Size = New System.Drawing.Size(75, 23)
        Me.btnHold.TabIndex = 12
        Me.btnHold.Text = "&Hold"
        Me.btnHold.UseVisualStyleBackColor = True
        '
        'btnPager
        '
        Me.btnPager.Location = New System.Drawing.Point(272, 206)
        Me.btnPager.Name = "btnPager"
        Me.btnPager.Size = New System.Drawing.Size(75, 23)
        Me.btnPager.TabIndex = 9
        Me.btnPager.Text = "Pager..."
        Me.btnPager.UseVisualStyleBackColor = True
        '
        'txLevel
        '
        Me.txLevel.Location = New System.Drawing.Point(98, 177)
        Me.txLevel.Maximum = 256
        Me.txLevel.Name = "txLevel"
        Me.txLevel.Size = New System.Drawing.Size(87, 23)
        Me.txLevel.TabIndex = 7
        '
        'btnHangup
        '
        Me.btnHangup.Location = New System.Drawing.Point(191, 148)
        Me.btnHangup.Name = "btnHangup"
        Me.btnHangup.Size = New System.Drawing.Size(75, 23)
        Me.btnHangup.TabIndex = 11
        Me.btnHangup.Text = "Hang up"
        Me.btnHangup.UseVisualStyleBackColor = True
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(99, 153)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(15, 13)
        Me.label8.TabIndex = 6
        Me.label8.Text = "tx"
        '
        'btnDial
        '
        Me.btnDial.Location = New System.Drawing.Point(273, 17)
        Me.btnDial.Name = "btnDial"
        Me.btnDial.Size = New System.Drawing.Size(75, 23)
        Me.btnDial.TabIndex = 10
        Me.btnDial.Text = "Dial"
        Me.btnDial.UseVisualStyleBackColor = True
        '
        'rxLevel
        '
        Me.rxLevel.Location = New System.Drawing.Point(9, 177)
        Me.rxLevel.Maximum = 256
        Me.rxLevel.Name = "rxLevel"
        Me.rxLevel.Size = New System.Drawing.Size(87, 23)
        Me.rxLevel.TabIndex = 5
        '
        'callsList
        '
        Me.callsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnContact, Me.columnStatus})
        Me.callsList.FullRowSelect = True
        Me.callsList.HideSelection = False
        Me.callsList.Location = New System.Drawing.Point(9, 45)
        Me.callsList.MultiSelect = False
        Me.callsList.Name = "callsList"
        Me.callsList.Size = New System.Drawing.Size(339, 97)
        Me.callsList.TabIndex = 3
        Me.callsList.UseCompatibleStateImageBehavior = False
        Me.callsList.View = System.Windows.Forms.View.Details
        '
        'columnContact
        '
        Me.columnContact.Text = "Contact"
        Me.columnContact.Width = 157
        '
        'columnStatus
        '
        Me.columnStatus.Text = "Status"
        Me.columnStatus.Width = 77
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(6, 153)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(15, 13)
        Me.label7.TabIndex = 4
        Me.label7.Text = "rx"
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(197, 479)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(55, 13)
        Me.label9.TabIndex = 27
        Me.label9.Text = "File name:"
        '
        'inWavFile
        '
        Me.inWavFile.Location = New System.Drawing.Point(258, 476)
        Me.inWavFile.Name = "inWavFile"
        Me.inWavFile.Size = New System.Drawing.Size(111, 20)
        Me.inWavFile.TabIndex = 28
        '
        'btnBackward
        '
        Me.btnBackward.Location = New System.Drawing.Point(200, 502)
        Me.btnBackward.Name = "btnBackward"
        Me.btnBackward.Size = New System.Drawing.Size(29, 23)
        Me.btnBackward.TabIndex = 29
        Me.btnBackward.Text = "<<"
        Me.btnBackward.UseVisualStyleBackColor = True
        '
        'btnForward
        '
        Me.btnForward.Location = New System.Drawing.Point(235, 502)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.Size = New System.Drawing.Size(29, 23)
        Me.btnForward.TabIndex = 30
        Me.btnForward.Text = ">>"
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.Location = New System.Drawing.Point(270, 502)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(29, 23)
        Me.btnPlay.TabIndex = 31
        Me.btnPlay.Text = ">"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.Location = New System.Drawing.Point(305, 502)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(29, 23)
        Me.btnPause.TabIndex = 32
        Me.btnPause.Text = "| |"
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStopPlay
        '
        Me.btnStopPlay.Location = New System.Drawing.Point(340, 502)
        Me.btnStopPlay.Name = "btnStopPlay"
        Me.btnStopPlay.Size = New System.Drawing.Size(29, 23)
        Me.btnStopPlay.TabIndex = 33
        Me.btnStopPlay.Text = "*"
        Me.btnStopPlay.UseVisualStyleBackColor = True
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(197, 424)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(55, 13)
        Me.label10.TabIndex = 23
        Me.label10.Text = "File name:"
        '
        'outWavFile
        '
        Me.outWavFile.Location = New System.Drawing.Point(258, 421)
        Me.outWavFile.Name = "outWavFile"
        Me.outWavFile.Size = New System.Drawing.Size(111, 20)
        Me.outWavFile.TabIndex = 24
        '
        'btnRecord
        '
        Me.btnRecord.Location = New System.Drawing.Point(201, 447)
        Me.btnRecord.Name = "btnRecord"
        Me.btnRecord.Size = New System.Drawing.Size(75, 23)
        Me.btnRecord.TabIndex = 25
        Me.btnRecord.Text = "Record"
        Me.btnRecord.UseVisualStyleBackColor = True
        '
        'btnStopRecord
        '
        Me.btnStopRecord.Location = New System.Drawing.Point(294, 447)
        Me.btnStopRecord.Name = "btnStopRecord"
        Me.btnStopRecord.Size = New System.Drawing.Size(75, 23)
        Me.btnStopRecord.TabIndex = 26
        Me.btnStopRecord.Text = "Stop"
        Me.btnStopRecord.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(9, 421)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(29, 23)
        Me.btn1.TabIndex = 7
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Location = New System.Drawing.Point(44, 421)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(29, 23)
        Me.btn2.TabIndex = 8
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Location = New System.Drawing.Point(79, 421)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(29, 23)
        Me.btn3.TabIndex = 9
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btnA
        '
        Me.btnA.Location = New System.Drawing.Point(114, 421)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(29, 23)
        Me.btnA.TabIndex = 10
        Me.btnA.Text = "A"
        Me.btnA.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Location = New System.Drawing.Point(9, 450)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(29, 23)
        Me.btn4.TabIndex = 11
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Location = New System.Drawing.Point(44, 450)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(29, 23)
        Me.btn5.TabIndex = 12
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Location = New System.Drawing.Point(79, 450)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(29, 23)
        Me.btn6.TabIndex = 13
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btnB
        '
        Me.btnB.Location = New System.Drawing.Point(114, 450)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(29, 23)
        Me.btnB.TabIndex = 14
        Me.btnB.Text = "B"
        Me.btnB.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.Location = New System.Drawing.Point(9, 479)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(29, 23)
        Me.btn7.TabIndex = 15
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.Location = New System.Drawing.Point(44, 479)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(29, 23)
        Me.btn8.TabIndex = 16
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.Location = New System.Drawing.Point(79, 479)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(29, 23)
        Me.btn9.TabIndex = 17
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btnC
        '
        Me.btnC.Location = New System.Drawing.Point(114, 479)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(29, 23)
        Me.btnC.TabIndex = 18
        Me.btnC.Text = "C"
        Me.btnC.UseVisualStyleBackColor = True
        '
        'btnStar
        '
        Me.btnStar.Location = New System.Drawing.Point(9, 508)
        Me.btnStar.Name = "btnStar"
        Me.btnStar.Size = New System.Drawing.Size(29, 23)
        Me.btnStar.TabIndex = 19
        Me.btnStar.Text = "*"
        Me.btnStar.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.Location = New System.Drawing.Point(44, 508)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(29, 23)
        Me.btn0.TabIndex = 20
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btnPound
        '
        Me.btnPound.Location = New System.Drawing.Point(79, 508)
        Me.btnPound.Name = "btnPound"
        Me.btnPound.Size = New System.Drawing.Size(29, 23)
        Me.btnPound.TabIndex = 21
        Me.btnPound.Text = "#"
        Me.btnPound.UseVisualStyleBackColor = True
        '
        'btnD
        '
        Me.btnD.Location = New System.Drawing.Point(114, 508)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(29, 23)
        Me.btnD.TabIndex = 22
        Me.btnD.Text = "D"
        Me.btnD.UseVisualStyleBackColor = True
        '
        'speakers
        '
        Me.speakers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.speakers.FormattingEnabled = True
        Me.speakers.Location = New System.Drawing.Point(66, 545)
        Me.speakers.Name = "speakers"
        Me.speakers.Size = New System.Drawing.Size(121, 21)
        Me.speakers.TabIndex = 35
        '
        'recorders
        '
        Me.recorders.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.recorders.FormattingEnabled = True
        Me.recorders.Location = New System.Drawing.Point(66, 590)
        Me.recorders.Name = "recorders"
        Me.recorders.Size = New System.Drawing.Size(121, 21)
        Me.recorders.TabIndex = 38
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Location = New System.Drawing.Point(6, 548)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(54, 13)
        Me.label11.TabIndex = 34
        Me.label11.Text = "Audio Out"
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(6, 590)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(46, 13)
        Me.label12.TabIndex = 37
        Me.label12.Text = "Audio In"
        '
        'speakerVolume
        '
        Me.speakerVolume.LargeChange = 20
        Me.speakerVolume.Location = New System.Drawing.Point(201, 545)
        Me.speakerVolume.Maximum = 100
        Me.speakerVolume.Name = "speakerVolume"
        Me.speakerVolume.Size = New System.Drawing.Size(169, 42)
        Me.speakerVolume.SmallChange = 5
        Me.speakerVolume.TabIndex = 36
        Me.speakerVolume.TickFrequency = 10
        '
        'microphoneVolume
        '
        Me.microphoneVolume.LargeChange = 20
        Me.microphoneVolume.Location = New System.Drawing.Point(200, 590)
        Me.microphoneVolume.Maximum = 100
        Me.microphoneVolume.Name = "microphoneVolume"
        Me.microphoneVolume.Size = New System.Drawing.Size(168, 42)
        Me.microphoneVolume.SmallChange = 5
        Me.microphoneVolume.TabIndex = 39
        Me.microphoneVolume.TickFrequency = 10
        '
        'label13
        '
        Me.label13.AutoSize = True
        Me.label13.Location = New System.Drawing.Point(12, 44)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(40, 13)
        Me.label13.TabIndex = 40
        Me.label13.Text = "STUN:"
        '
        'stunServer
        '
        Me.stunServer.Location = New System.Drawing.Point(66, 41)
        Me.stunServer.Name = "stunServer"
        Me.stunServer.Size = New System.Drawing.Size(100, 20)
        Me.stunServer.TabIndex = 41
        '
        'mainStatusStrip
        '
        Me.mainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusToolStripLabel})
        Me.mainStatusStrip.Location = New System.Drawing.Point(0, 624)
        Me.mainStatusStrip.Name = "mainStatusStrip"
        Me.mainStatusStrip.Size = New System.Drawing.Size(390, 22)
        Me.mainStatusStrip.TabIndex = 42
        Me.mainStatusStrip.Text = "statusStrip1"
        '
        'statusToolStripLabel
        '
        Me.statusToolStripLabel.Name = "statusToolStripLabel"
        Me.statusToolStripLabel.Size = New System.Drawing.Size(39, 17)
        Me.statusToolStripLabel.Text = "Offline"
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(390, 646)
        Me.Controls.Add(Me.proxy)
        Me.Controls.Add(Me.mainStatusStrip)
        Me.Controls.Add(Me.stunServer)
        Me.Controls.Add(Me.label13)
        Me.Controls.Add(Me.microphoneVolume)
        Me.Controls.Add(Me.speakerVolume)
        Me.Controls.Add(Me.label12)
        Me.Controls.Add(Me.outboundProxy)
        Me.Controls.Add(Me.label11)
        Me.Controls.Add(Me.recorders)
        Me.Controls.Add(Me.speakers)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.btnD)
        Me.Controls.Add(Me.btnPound)
        Me.Controls.Add(Me.btn0)
        Me.Controls.Add(Me.btnStar)
        Me.Controls.Add(Me.btnC)
        Me.Controls.Add(Me.btn9)
        Me.Controls.Add(Me.btn8)
        Me.Controls.Add(Me.btn7)
        Me.Controls.Add(Me.btnB)
        Me.Controls.Add(Me.btn6)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.btn4)
        Me.Controls.Add(Me.btnA)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.btn1)
        Me.Controls.Add(Me.btnStopRecord)
        Me.Controls.Add(Me.btnRecord)
        Me.Controls.Add(Me.outWavFile)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.btnStopPlay)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnForward)
        Me.Controls.Add(Me.btnBackward)
        Me.Controls.Add(Me.inWavFile)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.btnOnline)
        Me.Controls.Add(Me.transport)
        Me.Controls.Add(Me.sipPort)
        Me.Controls.Add(Me.label1)
        Me.Name = "MainForm"
        Me.Text = "selvorix VoIP SIP SDK VB Sample"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.proxy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        CType(Me.speakerVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.microphoneVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainStatusStrip.ResumeLayout(False)
        Me.mainStatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btn0 As System.Windows.Forms.Button
    Private WithEvents btn1 As System.Windows.Forms.Button
    Private WithEvents btn2 As System.Windows.Forms.Button
    Private WithEvents btn3 As System.Windows.Forms.Button
    Private WithEvents btn4 As System.Windows.Forms.Button
    Private WithEvents btn5 As System.Windows.Forms.Button
    Private WithEvents btn6 As System.Windows.Forms.Button
    Private WithEvents btn7 As System.Windows.Forms.Button
    Private WithEvents btn8 As System.Windows.Forms.Button
    Private WithEvents btn9 As System.Windows.Forms.Button
    Private WithEvents btnA As System.Windows.Forms.Button
    Private WithEvents btnB As System.Windows.Forms.Button
    Private WithEvents btnBackward As System.Windows.Forms.Button
    Private WithEvents btnC As System.Windows.Forms.Button
    Private WithEvents btnCodecs As System.Windows.Forms.Button
    Private WithEvents btnD As System.Windows.Forms.Button
    Private WithEvents btnDial As System.Windows.Forms.Button
    Private WithEvents btnDnd As System.Windows.Forms.CheckBox
    Private WithEvents btnForward As System.Windows.Forms.Button
    Private WithEvents btnHangup As System.Windows.Forms.Button
    Private WithEvents btnHold As System.Windows.Forms.Button
    Private WithEvents btnMuteRec As System.Windows.Forms.Button
    Private WithEvents btnMuteSpk As System.Windows.Forms.Button
    Private WithEvents btnOnline As System.Windows.Forms.Button
    Private WithEvents btnPager As System.Windows.Forms.Button
    Private WithEvents btnPause As System.Windows.Forms.Button
    Private WithEvents btnPlay As System.Windows.Forms.Button
    Private WithEvents btnPound As System.Windows.Forms.Button
    Private WithEvents btnRecord As System.Windows.Forms.Button
    Private WithEvents btnRegister As System.Windows.Forms.Button
    Private WithEvents btnReInvite As System.Windows.Forms.Button
    Private WithEvents btnSettings As System.Windows.Forms.Button
    Private WithEvents btnStar As System.Windows.Forms.Button
    Private WithEvents btnStopPlay As System.Windows.Forms.Button
    Private WithEvents btnStopRecord As System.Windows.Forms.Button
    Private WithEvents btnTransfer As System.Windows.Forms.Button
    Private WithEvents btnUnregister As System.Windows.Forms.Button
    Private WithEvents callsList As System.Windows.Forms.ListView
    Private columnContact As System.Windows.Forms.ColumnHeader
    Private columnStatus As System.Windows.Forms.ColumnHeader
    Private components As System.ComponentModel.IContainer = Nothing
    Private displayName As System.Windows.Forms.TextBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private inWavFile As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private label10 As System.Windows.Forms.Label
    Private label11 As System.Windows.Forms.Label
    Private label12 As System.Windows.Forms.Label
    Private label13 As System.Windows.Forms.Label
    Private label14 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private label5 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label8 As System.Windows.Forms.Label
    Private label9 As System.Windows.Forms.Label
    Private mainStatusStrip As System.Windows.Forms.StatusStrip
    Private WithEvents microphoneVolume As System.Windows.Forms.TrackBar
    Private outboundProxy As System.Windows.Forms.TextBox
    Private outWavFile As System.Windows.Forms.TextBox
    Private password As System.Windows.Forms.TextBox
    Private realm As System.Windows.Forms.TextBox
    Private WithEvents recorders As System.Windows.Forms.ComboBox
    Private remoteUri As System.Windows.Forms.TextBox
    Private rxLevel As System.Windows.Forms.ProgressBar
    Private sipPort As System.Windows.Forms.TextBox
    Private WithEvents speakers As System.Windows.Forms.ComboBox
    Private WithEvents speakerVolume As System.Windows.Forms.TrackBar
    Private statusToolStripLabel As System.Windows.Forms.ToolStripStatusLabel
    Private stunServer As System.Windows.Forms.TextBox
    Private WithEvents timer As System.Windows.Forms.Timer
    Private transport As System.Windows.Forms.ComboBox
    Private txLevel As System.Windows.Forms.ProgressBar
    Friend WithEvents proxy As Axselvorix.AxUserAgent
    Friend WithEvents Registrator As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Private userId As System.Windows.Forms.TextBox

End Class
