' Writes a DataRepeater block in VB6 form-file text to file channel 3 for the current Access form.
' Two passes run over mfrmCurr's controls: the first counts bindable controls with a
' ControlSource, and the second writes one RepeaterBinding per such control, indexed from zero.
' Property-read errors 2455 and 438 are resumed past, while other errors show a message and
' resume. It relies on mctlCurr, mfrmCurr and mlngObjHeight, which the class shares.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	Public Sub GetDataRepeaterProps()
		Dim strFieldName As String
		Dim strSQL As String
		Dim lngErr As Integer
		Dim i As Short
		Dim iFld As Short
		
		strFieldName = ""
		strSQL = ""
		lngErr = 0
		iFld = 0
		i = 0
		
		On Error GoTo Errorhandler
		
		'determine the number of data-bound controls
		'that need to be bound to the DataRepeater
		For	Each mctlCurr In mfrmCurr.Controls
			With mctlCurr
				' Reset per control so that only an error raised by this control's ControlSource
				' read affects the check below.
				lngErr = 0
				
				Select Case .ControlType
					Case Access.AcControlType.acBoundObjectFrame, Access.AcControlType.acCheckBox, Access.AcControlType.acComboBox, Access.AcControlType.acCustomControl, Access.AcControlType.acListBox, Access.AcControlType.acOptionButton, Access.AcControlType.acOptionGroup, Access.AcControlType.acTextBox, Access.AcControlType.acToggleButton
						If Len(.ControlSource) Then
							' An error in the If condition resumes into this block, so lngErr,
							' which the handler sets, keeps a control that raised 2455 out of the
							' count.
							If lngErr <> 2455 Then
								iFld = iFld + 1
							End If
						End If
				End Select
			End With
		Next 
		
		'write DataRepeater props
		PrintLine(3, "   Begin MSDataRepeaterLib.DataRepeater DataRepeater1")
		PrintLine(3, "      Bindings          = """"")
		PrintLine(3, "      Caption           = "" DataRepeater1 """)
		PrintLine(3, "      DataSource        = ""Adodc1""")
		' Height and Width are reduced by the same 120 used for Left and Top.
		PrintLine(3, "      Height            = " & mlngObjHeight - 120)
		PrintLine(3, "      Left              = 120")
		PrintLine(3, "      Top               = 120")
		PrintLine(3, "      Width             = " & mfrmCurr.Width - 120)
		PrintLine(3, "      BeginProperty RepeatedControlName")
		PrintLine(3, "         Name = ""prj" & mfrmCurr.Name & ".ctl " & mfrmCurr.Name & """")
		PrintLine(3, "      EndProperty")
		' Str gives a leading space for non-negative values, so 3 is written as " 3".
		PrintLine(3, "      RepeaterBindings = " & Str(iFld))
		
		For	Each mctlCurr In mfrmCurr.Controls
			With mctlCurr
				Select Case .ControlType
					Case Access.AcControlType.acBoundObjectFrame, Access.AcControlType.acCheckBox, Access.AcControlType.acComboBox, Access.AcControlType.acCustomControl, Access.AcControlType.acListBox, Access.AcControlType.acOptionButton, Access.AcControlType.acOptionGroup, Access.AcControlType.acTextBox, Access.AcControlType.acToggleButton
						' Cleared first, so a control whose ControlSource read raises 2455 is
						' skipped as in the count above, not written with the previous field.
						strFieldName = ""
						strFieldName = .ControlSource
						If Len(strFieldName) Then
							' A ControlSource starting with "=" is an expression, so its DataField
							' is written empty. For example, "=[Qty]*2" becomes "".
							strFieldName = VB.IIf(VB.Left(.ControlSource, 1) = "=", "", .ControlSource)
							' LTrim drops the space that Str adds, so index 0 is written as
							' "RepeaterBinding(0)".
							PrintLine(3, "      BeginProperty RepeaterBinding(" & LTrim(Str(i)) & ") " & "{7D21A594-FC9B-11D0-A320-00AA00688B10}")
							PrintLine(3, "         _StreamID       =   -1412567295")
							PrintLine(3, "         _Version        =   65536")
							' A text box bound to "Price" gets "txtPrice", and a check box bound
							' to "Paid" gets "chkPaid".
							PrintLine(3, "         PropertyName = """ & VB.IIf(.ControlType = Access.AcControlType.acCheckBox And Len(strFieldName) And Not VB.Left(strFieldName, 3) = "chk", "chk" & strFieldName, VB.IIf(VB.Left(strFieldName, 1) = "=", "", "txt" & strFieldName)) & """")
							
							PrintLine(3, "         DataField = """ & strFieldName & """")
							PrintLine(3, "         BeginProperty DataFormat {6D835690-900B-11D0-9484-00A0C91110ED}")
							PrintLine(3, "            Type            =   0")
							PrintLine(3, "            Format = """ & .Format & """")
							PrintLine(3, "            HaveTrueFalseNull = 0")
							PrintLine(3, "            FirstDayOfWeek = 0")
							PrintLine(3, "            FirstWeekOfYear = 0")
							PrintLine(3, "            LCID = 1033")
							PrintLine(3, "            SubFormatType = 0")
							PrintLine(3, "         EndProperty")
							PrintLine(3, "      EndProperty")
							' Incremented only when a binding is written, so the indexes stay
							' contiguous.
							i = i + 1
						End If
				End Select
			End With
		Next 
		
		Exit Sub
		
Errorhandler: 
		' Recorded so that the counting pass can tell which control failed.
		lngErr = Err.Number
		
		'if error, assume user has manually deleted data-binding from page...
		
		Select Case Err.Number
			Case 2455
				'this is the error that is raised if a control on a form has no binding.
				Resume Next
			Case 438
				'control knows its ControlSource, but has no DataField:
				'e.g: NOT a bound control...
				Resume Next
		End Select
		
		MsgBox("GetDataRepeaterProps() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
		' Execution continues after the message, so one unexpected error does not stop the rest of
		' the block from being written.
		Resume Next
	End Sub
End Class
