Partial Public Class VoiceSettingsForm
	Inherits System.Windows.Forms.Form

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private Sub InitializeComponent()
		Me.label1 = New System.Windows.Forms.Label()
		Me.echoTail = New System.Windows.Forms.TextBox()
		Me.btnAgc = New System.Windows.Forms.CheckBox()
		Me.btnDenoiser = New System.Windows.Forms.CheckBox()
		Me.btnDereverb = New System.Windows.Forms.CheckBox()
		Me.btnOk = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		' label1
		'
		Me.label1.AutoSize = True
		Me.label1.Location = New System.Drawing.Point(12, 6)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(114, 13)
		Me.label1.TabIndex = 0
		Me.label1.Text = "Echo tail (0 to disable):"
		'
		' echoTail
		'
		Me.echoTail.Location = New System.Drawing.Point(132, 3)
		Me.echoTail.Name = "echoTail"
		Me.echoTail.Size = New System.Drawing.Size(116, 20)
		Me.echoTail.TabIndex = 1
		'
		' btnAgc
		'
		Me.btnAgc.AutoSize = True
		Me.btnAgc.Location = New System.Drawing.Point(15, 29)
		Me.btnAgc.Name = "btnAgc"
		Me.btnAgc.Size = New System.Drawing.Size(48, 17)
		Me.btnAgc.TabIndex = 2
		Me.btnAgc.Text = "AGC"
		Me.btnAgc.UseVisualStyleBackColor = True
		'
		' btnDenoiser
		'
		Me.btnDenoiser.AutoSize = True
		Me.btnDenoiser.Location = New System.Drawing.Point(69, 29)
		Me.btnDenoiser.Name = "btnDenoiser"
		Me.btnDenoiser.Size = New System.Drawing.Size(100, 17)
		Me.btnDenoiser.TabIndex = 3
		Me.btnDenoiser.Text = "Noise reduction"
		Me.btnDenoiser.UseVisualStyleBackColor = True
		'
		' btnDereverb
		'
		Me.btnDereverb.AutoSize = True
		Me.btnDereverb.Location = New System.Drawing.Point(175, 29)
		Me.btnDereverb.Name = "btnDereverb"
		Me.btnDereverb.Size = New System.Drawing.Size(73, 17)
		Me.btnDereverb.TabIndex = 4
		Me.btnDereverb.Text = "De-reverb"
		Me.btnDereverb.UseVisualStyleBackColor = True
		'
		' btnOk
		'
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOk.Location = New System.Drawing.Point(92, 52)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(75, 23)
		Me.btnOk.TabIndex = 5
		Me.btnOk.Text = "OK"
		Me.btnOk.UseVisualStyleBackColor = True
		AddHandler Me.btnOk.Click, AddressOf Me.btnOk_Click
		'
		' btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(173, 52)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 6
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		' VoiceSettingsForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(264, 87)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.btnDereverb)
		Me.Controls.Add(Me.btnDenoiser)
		Me.Controls.Add(Me.btnAgc)
		Me.Controls.Add(Me.echoTail)
		Me.Controls.Add(Me.label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "VoiceSettingsForm"
		Me.Text = "Voice settings"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Private components As System.ComponentModel.IContainer = Nothing

	Private label1 As System.Windows.Forms.Label
	Private echoTail As System.Windows.Forms.TextBox
	Private btnAgc As System.Windows.Forms.CheckBox
	Private btnDenoiser As System.Windows.Forms.CheckBox
	Private btnDereverb As System.Windows.Forms.CheckBox
	Private btnOk As System.Windows.Forms.Button
	Private btnCancel As System.Windows.Forms.Button
End Class
