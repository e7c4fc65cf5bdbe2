' Edits the echo tail, AGC, denoiser and dereverb settings: the constructor copies the passed
' VoiceSettings into the controls, and OK writes them back to that object, converting the echo
' tail text through MainForm.toInt.
Partial Public Class VoiceSettingsForm
	Private voiceSettings As selvorix.VoiceSettings

	Public Sub New(ByVal voiceSettings As selvorix.VoiceSettings)
		InitializeComponent()
		Me.voiceSettings = voiceSettings
		Me.echoTail.Text = Me.voiceSettings.EchoTail.ToString()
		Me.btnAgc.Checked = Me.voiceSettings.AgcEnabled
		Me.btnDenoiser.Checked = Me.voiceSettings.DenoiseEnabled
		Me.btnDereverb.Checked = Me.voiceSettings.DereverbEnabled
	End Sub

	Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		voiceSettings.EchoTail = MainForm.toInt(Me.echoTail.Text)
		voiceSettings.AgcEnabled = Me.btnAgc.Checked
		voiceSettings.DenoiseEnabled = Me.btnDenoiser.Checked
		voiceSettings.DereverbEnabled = Me.btnDereverb.Checked
	End Sub
End Class
