Namespace My
	Partial Friend Class MyApplication
		Public Sub New()
			MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
			' Mono draws the list's groups only with visual styles on.
			Me.EnableVisualStyles = True
			Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
		End Sub
		
		Protected Overrides Sub OnCreateMainForm()
			Me.MainForm = Global.IWar2EoCKeybinder2beta.MainForm
		End Sub
	End Class
End Namespace
