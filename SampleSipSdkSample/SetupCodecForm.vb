' Dialog that sets one codec's priority on the user agent, keeping the codec name as the window
' title so OK can read it back from Me.Text.
Imports Axselvorix

Partial Public Class SetupCodecForm
	Private session As AxUserAgent

	Public Sub New(ByVal codec As String, ByVal session As AxUserAgent)
		InitializeComponent()
		Me.Text = codec
		Me.session = session
	End Sub

	Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			session.VoiceSettings.SetCodecPriority(Me.Text, Convert.ToInt32(Me.priority.Value))
		Catch ex As System.Runtime.InteropServices.COMException
			MessageBox.Show(session.LastError, ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
			' On a COM failure, LastError is shown and the dialog result is set to Cancel.
			Me.DialogResult = DialogResult.Cancel
		End Try
	End Sub
End Class
