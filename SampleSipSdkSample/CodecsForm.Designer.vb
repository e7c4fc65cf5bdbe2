<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CodecsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.codecsList = New System.Windows.Forms.ListView
		Me.btnOk = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.columnName = New System.Windows.Forms.ColumnHeader
		Me.columnPriority = New System.Windows.Forms.ColumnHeader
		Me.btnSetPriority = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'codecsList
		'
		Me.codecsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnName, Me.columnPriority})
		Me.codecsList.FullRowSelect = True
		Me.codecsList.HideSelection = False
		Me.codecsList.Location = New System.Drawing.Point(12, 12)
		Me.codecsList.MultiSelect = False
		Me.codecsList.Name = "codecsList"
		Me.codecsList.Size = New System.Drawing.Size(277, 327)
		Me.codecsList.TabIndex = 0
		Me.codecsList.UseCompatibleStateImageBehavior = False
		Me.codecsList.View = System.Windows.Forms.View.Details
		'
		'btnOk
		'
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOk.Location = New System.Drawing.Point(133, 345)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(75, 23)
		Me.btnOk.TabIndex = 1
		Me.btnOk.Text = "OK"
		Me.btnOk.UseVisualStyleBackColor = True
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(214, 345)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'columnName
		'
		Me.columnName.Text = "Name"
		Me.columnName.Width = 127
		'
		'columnPriority
		'
		Me.columnPriority.Text = "Priority"
		Me.columnPriority.Width = 73
		'
		'btnSetPriority
		'
		Me.btnSetPriority.Location = New System.Drawing.Point(12, 345)
		Me.btnSetPriority.Name = "btnSetPriority"
		Me.btnSetPriority.Size = New System.Drawing.Size(75, 23)
		Me.btnSetPriority.TabIndex = 3
		Me.btnSetPriority.Text = "Set priority..."
		Me.btnSetPriority.UseVisualStyleBackColor = True
		AddHandler Me.btnSetPriority.Click, AddressOf Me.btnSetPriority_Click
		'
		'CodecsForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(301, 380)
		Me.Controls.Add(Me.btnSetPriority)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.codecsList)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "CodecsForm"
		Me.Text = "Codecs"
		Me.ResumeLayout(False)

	End Sub
	Private codecsList As System.Windows.Forms.ListView
	Private btnOk As System.Windows.Forms.Button
	Private btnCancel As System.Windows.Forms.Button
	Private columnName As System.Windows.Forms.ColumnHeader
	Private columnPriority As System.Windows.Forms.ColumnHeader
	Private btnSetPriority As System.Windows.Forms.Button
End Class
