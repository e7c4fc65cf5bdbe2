' Exposes the text typed into its remote ID box as RemoteId.
Public Partial Class GetRemoteForm
	Inherits Form
	Public Sub New()
		InitializeComponent()
	End Sub
	Public ReadOnly Property RemoteId() As String
		Get
			Return remoteIdTx.Text
		End Get
	End Property
End Class
