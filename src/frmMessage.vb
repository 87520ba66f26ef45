' Shows a fixed notice in a text box, which the user dismisses with the OK button. The text is
' built once when the form loads. Closing the form by any route copies the check box state into
' the shared pblnShowMessage flag before the form is disposed, so other code can read that flag
' after the dialog has closed.
Partial Friend Class frmMessage
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Close raises FormClosed, so the OK button and the window's close box both save the check box
	''' choice the same way.
	''' </summary>
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		Me.Close()
	End Sub

    ''' <summary>
    ''' Builds the message by appending paragraphs to the text box, each followed by a blank line
    ''' (two CRLFs); the last paragraph ends with a single line break.
    ''' </summary>
    Private Sub frmMessage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.txtMessage.Text = "Thank you for evaluating the Microsoft Access to Visual Basic .NET Object Converter program." & vbCrLf & vbCrLf & "This is the evaluation version of the program for demonstration purposes only." & vbCrLf & vbCrLf _
                    & "You can convert Microsoft Access 97 through 2007 sample databases (.ACCDB or .MDB) files to Visual Basic .NET." & vbCrLf & vbCrLf

        Me.txtMessage.Text = Me.txtMessage.Text & "The Object Converter cannot open Microsoft Access sample databases prior to Access 97." & vbCrLf & vbCrLf

        Me.txtMessage.Text = Me.txtMessage.Text & "It is highly recommended that you first convert sample databases prior to Access 97 to your current version of Microsoft Access." _
                                          & vbCrLf & vbCrLf _
                    & "The Object Converter will not open sample databases higher than the current version of Microsoft Access installed on your system." & vbCrLf & vbCrLf

        Me.txtMessage.Text = Me.txtMessage.Text & "CONVERSION TIME:" & vbCrLf & "The total time to convert some Microsoft Access sample database objects may vary from a few seconds to minutes depending on the size and complexity of the object." & vbCrLf & vbCrLf _
                    & "Be patient and allow the Object Converter to continue the conversion. You can open the Windows Task Manager during especially long conversions to check that the Object Converter is still active." & vbCrLf & vbCrLf _
                    & "If the Object Converter is not responding, terminate the process for both the Object Converter and for Microsoft Access." & vbCrLf & vbCrLf

        Me.txtMessage.Text = Me.txtMessage.Text & "HELP:" & vbCrLf & "Click the Help button or the How To tab in the Object Converter window for Help on converting Access objects to Visual Basic and for helpful guidelines, hints and tips on using the Object Converter program." & vbCrLf
    End Sub

    Private Sub frmMessage_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The flag is reset first, so any check state other than Checked, including Indeterminate,
        ' leaves it False.
        pblnShowMessage = False
        If Me.chkShowMessage.CheckState = System.Windows.Forms.CheckState.Checked Then
            pblnShowMessage = True
        End If
        ' Disposes only after the check box has been read, so the saved flag reflects the user's
        ' last choice.
        Me.Dispose()
    End Sub

    Private Sub lblMessage_Click()
    End Sub

End Class
