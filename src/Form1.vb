' Disposes the form as soon as it closes, releasing its window and resources.
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Me.Dispose()
	End Sub

End Class
