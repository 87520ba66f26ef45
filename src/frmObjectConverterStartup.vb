' Shows the main converter form on the first timer tick and then stops the timer, with a wait
' cursor in between.
Option Strict Off
Option Explicit On

Partial Friend Class frmObjectConverterStartup
	Inherits System.Windows.Forms.Form
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		On Error GoTo TimerError
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		frmObjectConverter.Show()
		Timer1.Stop()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		Exit Sub
		
TimerError: 
		' Errors 438, 2501 and 35613 resume after the failing line, the last two after CheckRefs
		' runs. Any other error shows its number and closes this form.
		Select Case Err.Number
			'Disable this type of error.
			Case 438
				Resume Next
				'Microsoft Office Object Model is inaccessible
			Case 2501, 35613
				'Call CheckRefs to Set Access Object Reference
				Call CheckRefs()
				Resume Next
			Case Else
		End Select
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("ObjectConverterOpen() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Me.Close()
	End Sub
End Class
