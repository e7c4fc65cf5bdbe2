Friend Class Program
	''' <summary>
	''' The main entry point for the application.
	''' </summary>
	<STAThread()> _
	Private Shared Sub Main()
		' These must run before any window is created; the second throws after that.
		Application.EnableVisualStyles()
		Application.SetCompatibleTextRenderingDefault(False)
		Application.Run(New MainForm())
	End Sub
End Class
