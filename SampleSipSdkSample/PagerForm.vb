Imports Axselvorix

Partial Public Class PagerForm

	Private proxy As AxUserAgent
	Private remoteUri As String


	''' <summary>
	''' Private so every instance goes through Show; registering here means a second form for the
	''' same URI would make Dictionary.Add throw.
	''' </summary>
	Private Sub New(ByVal proxy As AxUserAgent, ByVal remoteUri As String)
		InitializeComponent()
		Me.proxy = proxy
		Me.Text = remoteUri
		Me.remoteUri = remoteUri
		Me.btnSend.Enabled = True
		pagers.Add(remoteUri, Me)
		Dim userAgent As New selvorix.UserAgentProxy(proxy.GetOcx(), Me)
		AddHandler userAgent.OnDtmf, AddressOf userAgent_OnDtmf
		AddHandler userAgent.OnMessageFailed, AddressOf userAgent_OnMessageFailed
		AddHandler userAgent.OnMessageReceived, AddressOf userAgent_OnMessageReceived
		AddHandler userAgent.OnMessageSent, AddressOf userAgent_OnMessageSent
		AddHandler userAgent.OnTypingIndication, AddressOf userAgent_OnTypingIndication
	End Sub

	Private Sub addMessage(ByVal remoteUri As String, ByVal body As String, ByVal prefix As String)
		' Text for any other remote URI is dropped, so each window shows only its own contact.
		If Me.remoteUri = remoteUri Then
			Me.messages.Text &= String.Concat(Date.Now, " ", prefix, " : ", remoteUri, vbCrLf) & body & vbCrLf
		End If
	End Sub

	Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		' Stays disabled until OnMessageSent or OnMessageFailed for this URI, or a COM error here,
		' re-enables it.
		Me.btnSend.Enabled = False
		Try
			proxy.Messager.SendTextMessage(remoteUri, outgoingMessage.Text)
		Catch ex As System.Runtime.InteropServices.COMException
			btnSend.Enabled = True
			MessageBox.Show(Me, proxy.LastError, "Pager error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub PagerForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
		' Cancelling the close keeps the instance alive in pagers, so reopening the same contact
		' reuses it with its history.
		Me.Hide()
		e.Cancel = True
	End Sub

	''' <summary>
	''' One form per remote URI; entries are never removed.
	''' </summary>
	Private Shared pagers As New System.Collections.Generic.Dictionary(Of String, PagerForm)()

	Private Overloads Shared Function Show(ByVal proxy As AxUserAgent, ByVal remoteUri As String, ByRef created As Boolean) As PagerForm
		' Get existing pager form or create one.

		Dim form As PagerForm = Nothing

		created = False
		If (Not pagers.TryGetValue(remoteUri, form)) Then
			form = New PagerForm(proxy, remoteUri)
			created = True
		End If
		' Modeless: returns at once, and the open form shows what arrives for it.
		form.Show()
		Return form
	End Function
	''' <summary>
	''' Retrieves active pager form for the remote URI if defined (User already started the pager session.).
	''' Otherwise, creates new pager form.
	''' </summary>
	''' <param name="proxy"></param>
	''' <param name="remoteUri"></param>
	Public Overloads Shared Function Show(ByVal proxy As AxUserAgent, ByVal remoteUri As String) As PagerForm
		Dim created As Boolean
		Return Show(proxy, remoteUri, created)
	End Function
	''' <summary>
	''' Retrieves active instance of pager form for a remote URI or creates a new one.
	''' </summary>
	''' <param name="proxy"></param>
	''' <param name="remoteUri"></param>
	''' <param name="body"></param>
	''' <param name="prefix"></param>
	''' <returns></returns>
	Public Overloads Shared Function Show(ByVal proxy As AxUserAgent, ByVal remoteUri As String, ByVal body As String, ByVal prefix As String) As PagerForm
		Dim created As Boolean
		Dim pager As PagerForm = Show(proxy, remoteUri, created)
		' The body is appended only to a newly created form.
		If (created) Then
			pager.addMessage(remoteUri, body, prefix)
		End If
		Return pager
	End Function

	Private Sub userAgent_OnDtmf(ByVal callId As Integer, ByVal remoteUri As String, ByVal contact As String, ByVal dtmf As String)
		Me.addMessage(remoteUri, dtmf, "DTMF")
	End Sub

	Private Sub userAgent_OnMessageFailed(ByVal toUri As String, ByVal body As String, ByVal status As Integer, ByVal reason As String)
		If remoteUri = toUri Then
			Me.btnSend.Enabled = True
		End If
	End Sub

	Private Sub userAgent_OnMessageReceived(ByVal fromUri As String, ByVal toUri As String, ByVal contact As String, ByVal mimeType As String, ByVal body As String)
		Me.addMessage(fromUri, body, "Received")
	End Sub

	Private Sub userAgent_OnMessageSent(ByVal toUri As String, ByVal body As String)
		If remoteUri = toUri Then
			btnSend.Enabled = True
			' Input is cleared only on a confirmed send, so text from a failed send stays for
			' retry.
			outgoingMessage.Text = ""
			Me.addMessage(toUri, body, "Sent")
		End If
	End Sub
	Private Sub userAgent_OnTypingIndication(ByVal fromUri As String, ByVal toUri As String, ByVal contact As String, ByVal isTyping As Boolean)
		If isTyping Then
			status.Text = "Typing"
		Else
			status.Text = ""
		End If
	End Sub
End Class
