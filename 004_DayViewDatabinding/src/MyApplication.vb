Namespace My
	Partial Friend Class MyApplication
		''' <summary>
		''' Starts the application with FormMain's default instance as its main form.
		''' </summary>
		Protected Overrides Sub OnCreateMainForm()
			Me.MainForm = Global.DayViewDatabinding.FormMain
		End Sub
	End Class
End Namespace
