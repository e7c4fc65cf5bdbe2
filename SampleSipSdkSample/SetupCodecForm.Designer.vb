Partial Public Class SetupCodecForm
	Inherits System.Windows.Forms.Form

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Private Sub InitializeComponent()
		Me.label1 = New System.Windows.Forms.Label()
		Me.priority = New System.Windows.Forms.NumericUpDown()
		Me.btnOk = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.priority.BeginInit()
		Me.SuspendLayout()
		'
		' label1
		'
		Me.label1.AutoSize = True
		Me.label1.Location = New System.Drawing.Point(12, 14)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(41, 13)
		Me.label1.TabIndex = 0
		Me.label1.Text = "&Priority:"
		'
		' priority
		'
		Me.priority.Location = New System.Drawing.Point(59, 12)
		Me.priority.Maximum = New System.Decimal(New Integer() {255, 0, 0, 0})
		Me.priority.Name = "priority"
		Me.priority.Size = New System.Drawing.Size(120, 20)
		Me.priority.TabIndex = 1
		'
		' btnOk
		'
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOk.Location = New System.Drawing.Point(12, 38)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(75, 23)
		Me.btnOk.TabIndex = 2
		Me.btnOk.Text = "OK"
		Me.btnOk.UseVisualStyleBackColor = True
		AddHandler Me.btnOk.Click, AddressOf Me.btnOk_Click
		'
		' btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(104, 38)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		' SetupCodecForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(191, 71)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.priority)
		Me.Controls.Add(Me.label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SetupCodecForm"
		Me.Text = "Setup codec"
		Me.priority.EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Private components As System.ComponentModel.IContainer = Nothing
	Private label1 As System.Windows.Forms.Label
	Private priority As System.Windows.Forms.NumericUpDown
	Private btnOk As System.Windows.Forms.Button
	Private btnCancel As System.Windows.Forms.Button
End Class
