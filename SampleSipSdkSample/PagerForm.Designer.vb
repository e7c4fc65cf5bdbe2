Partial Public Class PagerForm
	Inherits System.Windows.Forms.Form

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private Sub InitializeComponent()
		Me.messages = New System.Windows.Forms.TextBox()
		Me.outgoingMessage = New System.Windows.Forms.TextBox()
		Me.btnSend = New System.Windows.Forms.Button()
		Me.status = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		' messages
		'
		Me.messages.Location = New System.Drawing.Point(12, 12)
		Me.messages.Multiline = True
		Me.messages.Name = "messages"
		Me.messages.Size = New System.Drawing.Size(426, 181)
		Me.messages.TabIndex = 0
		'
		' outgoingMessage
		'
		Me.outgoingMessage.Location = New System.Drawing.Point(12, 199)
		Me.outgoingMessage.Multiline = True
		Me.outgoingMessage.Name = "outgoingMessage"
		Me.outgoingMessage.Size = New System.Drawing.Size(426, 99)
		Me.outgoingMessage.TabIndex = 1
		'
		' btnSend
		'
		Me.btnSend.Location = New System.Drawing.Point(363, 304)
		Me.btnSend.Name = "btnSend"
		Me.btnSend.Size = New System.Drawing.Size(75, 23)
		Me.btnSend.TabIndex = 2
		Me.btnSend.Text = "Send"
		Me.btnSend.UseVisualStyleBackColor = True
		AddHandler Me.btnSend.Click, AddressOf Me.btnSend_Click
		'
		' status
		'
		Me.status.AutoSize = True
		Me.status.Location = New System.Drawing.Point(12, 309)
		Me.status.Name = "status"
		Me.status.Size = New System.Drawing.Size(0, 13)
		Me.status.TabIndex = 3
		'
		' PagerForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(450, 338)
		Me.Controls.Add(Me.status)
		Me.Controls.Add(Me.btnSend)
		Me.Controls.Add(Me.outgoingMessage)
		Me.Controls.Add(Me.messages)
		Me.Name = "PagerForm"
		Me.Text = "PagerForm"
		AddHandler Me.FormClosing, AddressOf Me.PagerForm_FormClosing
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Private components As System.ComponentModel.IContainer = Nothing
	Private messages As System.Windows.Forms.TextBox
	Private outgoingMessage As System.Windows.Forms.TextBox
	Private btnSend As System.Windows.Forms.Button
	Private status As System.Windows.Forms.Label
End Class
