' Lists the codecs reported by the session's voice settings with their priorities, and opens a
' setup dialog for each selected codec. The session given to the constructor is stored before the
' first refresh and reused afterwards. The list is rebuilt whenever a setup dialog closes with OK.
Partial Public Class CodecsForm
    Inherits System.Windows.Forms.Form
	Public Sub New(ByVal session As Axselvorix.AxUserAgent)
		InitializeComponent()
		Me.session = session
		updateView()
	End Sub
	Private Sub btnSetPriority_Click(ByVal sender As Object, ByVal e As EventArgs)
		For Each item As ListViewItem In codecsList.SelectedItems
			Dim result As DialogResult = New SetupCodecForm(item.Text, session).ShowDialog(Me)
			If result = DialogResult.OK Then
				updateView()
			End If
		Next item
	End Sub
	Private session As Axselvorix.AxUserAgent

	Private Sub updateView()
		codecsList.Items.Clear()
		Try
			Dim name As Object
			Dim isEnabled As Object
			Dim priority As Object
			' GetCodecs fills three Object out-values; names and priorities are cast to parallel
			' arrays that share one index.
			session.VoiceSettings.GetCodecs(name, isEnabled, priority)
			Dim names As String() = CType(name, String())
			For i As Integer = 0 To names.Length - 1
				Dim item As New ListViewItem()
				item.Text = names(i)
				Dim p As Integer() = CType(priority, Integer())
				item.SubItems.Add(p(i).ToString())
				codecsList.Items.Add(item)
			Next
		Catch err As System.Runtime.InteropServices.COMException
			' The session's LastError text becomes the message body, and the exception message
			' becomes the caption.
			MessageBox.Show(session.LastError, err.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
End Class
