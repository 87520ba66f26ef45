' Writes a DataRepeater control block, bound to Adodc1, to file number 3 for the subform held in
' mfrmSub. One RepeaterBinding entry is written for each bound-type control that has a non-empty
' ControlSource. Two passes walk the same controls. The first pass only counts them, because the
' RepeaterBindings total must be printed before the entries. The error handler shares lngErr with
' the loops, so a failed property read can skip a control rather than stop the export.
Option Strict Off
Option Explicit On
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' mctlCurr supplies only Left and Top. Size, report mode and nesting come from the fields
	''' mintSubFormHeight/Width, mblnIsReport and mblnSubformInSub, and file 3 must already be open.
	''' </summary>
	Public Sub GetSubformDataRepeaterProps(ByRef mctlCurr As Object)
		Dim control As Object = Nothing
		Dim intCounter As Short
		Dim intSourceCount As Short
		Dim lngErr As Integer
		Dim s As String
		
		Dim strCurr As String = ""
		s = ""
		lngErr = 0
		intSourceCount = 0
		intCounter = 0
		
		'Get Count of Bindings
		On Error GoTo GetSubformDataRepeaterProps_Error
		For	Each control In mfrmSub.Controls
			' Reset per control so a 2455 left from an earlier control does not stop this one
			' being counted.
			lngErr = 0
			With control
				Select Case .ControlType
					Case Microsoft.Office.Interop.Access.AcControlType.acBoundObjectFrame, Microsoft.Office.Interop.Access.AcControlType.acCheckBox, Microsoft.Office.Interop.Access.AcControlType.acComboBox, Microsoft.Office.Interop.Access.AcControlType.acCustomControl, Microsoft.Office.Interop.Access.AcControlType.acListBox, Microsoft.Office.Interop.Access.AcControlType.acOptionButton, Microsoft.Office.Interop.Access.AcControlType.acOptionGroup, Microsoft.Office.Interop.Access.AcControlType.acTextBox, Microsoft.Office.Interop.Access.AcControlType.acToggleButton
						' Len returns a number used as a Boolean, so any non-zero length counts as
						' True.
						If Len(.ControlSource) Then
							' The handler stores the error number in lngErr and resumes at the next
							' statement, which can be inside this If. A control whose
							' ControlSource read raised 2455 is then not counted.
							If lngErr <> 2455 Then intSourceCount = intSourceCount + 1
						End If
					Case Else
						'do nothing
				End Select
			End With
		Next 
		
		PrintLine(3, "   Begin MSDataRepeaterLib.DataRepeater DataRepeater1")
		PrintLine(3, "      Bindings          = """"")
		PrintLine(3, "      Caption           = "" DataRepeater1 """)
		PrintLine(3, "      DataSource        = ""Adodc1""")
		PrintLine(3, "      Height            = " & CStr(mintSubFormHeight))
		PrintLine(3, "      Left              = " & CStr(GetControlLeft(mctlCurr)))
		' Reports and forms compute Top through different helpers.
		If mblnIsReport Then
			PrintLine(3, "      Top               = " & GetReportSection(mctlCurr))
		Else
			PrintLine(3, "      Top               = " & CStr(GetFormSection(mctlCurr)))
		End If
		PrintLine(3, "      Width             = " & CStr(mintSubFormWidth))
		PrintLine(3, "      BeginProperty RepeatedControlName")
		
		' A nested subform gets an empty RepeatedControlName block.
		If Not mblnSubformInSub Then
			PrintLine(3, "         Name = ""prj" & mfrmSub.Name & ".ctl " & mfrmSub.Name & """")
		End If
		PrintLine(3, "      EndProperty")
		' Str puts a leading space before positive numbers, so a count of 3 prints as " 3".
		PrintLine(3, "      RepeaterBindings = " & Str(intSourceCount))
		
		For	Each control In mfrmSub.Controls
			With control
				Select Case .ControlType
					Case Microsoft.Office.Interop.Access.AcControlType.acBoundObjectFrame, Microsoft.Office.Interop.Access.AcControlType.acCheckBox, Microsoft.Office.Interop.Access.AcControlType.acComboBox, Microsoft.Office.Interop.Access.AcControlType.acCustomControl, Microsoft.Office.Interop.Access.AcControlType.acListBox, Microsoft.Office.Interop.Access.AcControlType.acOptionButton, Microsoft.Office.Interop.Access.AcControlType.acOptionGroup, Microsoft.Office.Interop.Access.AcControlType.acTextBox, Microsoft.Office.Interop.Access.AcControlType.acToggleButton
						' Read before the If and cleared first, so a control whose ControlSource
						' read raises 2455 is skipped as in the count above. A calculated source
						' such as "=[A]+[B]" gets an empty DataField, as in GetDataRepeaterProps.
						strCurr = ""
						strCurr = .ControlSource
						If Len(strCurr) Then
							strCurr = IIf(Microsoft.VisualBasic.Left(strCurr, 1) = "=", "", strCurr)
							' LTrim removes Str's leading space, so the first binding prints as
							' RepeaterBinding(0).
							PrintLine(3, "      BeginProperty RepeaterBinding(" & LTrim(Str(intCounter)) & ") {7D21A594-FC9B-11D0-A320-00AA00688B10}")
							PrintLine(3, "         _StreamID       =   -1412567295")
							PrintLine(3, "         _Version        =   65536")
							' A text box bound to Name gets txtName, and a check box bound to
							' Active gets chkActive. A calculated source, already emptied above,
							' gives just "txt".
							PrintLine(3, "         PropertyName = """ & IIf((.ControlType = Microsoft.Office.Interop.Access.AcControlType.acCheckBox) And (Microsoft.VisualBasic.Left(strCurr, 3) <> "chk"), "chk" & strCurr, "txt" & strCurr) & """")
							PrintLine(3, "         DataField = """ & strCurr & """")
							
							PrintLine(3, "         BeginProperty DataFormat {6D835690-900B-11D0-9484-00A0C91110ED}")
							PrintLine(3, "            Type            =   0")
							' The Access control's own Format string is copied unchanged into the
							' data format.
							PrintLine(3, "            Format = """ & .Format & """")
							PrintLine(3, "            HaveTrueFalseNull = 0")
							PrintLine(3, "            FirstDayOfWeek = 0")
							PrintLine(3, "            FirstWeekOfYear = 0")
							PrintLine(3, "            LCID = 1033")
							PrintLine(3, "            SubFormatType = 0")
							PrintLine(3, "         EndProperty")
							
							PrintLine(3, "      EndProperty")
							' Advances only when an entry is written, so the indexes stay
							' contiguous and their total matches the first pass's count.
							intCounter = intCounter + 1
						End If
					Case Else
						'do nothing
				End Select
			End With
		Next 
		' Leaves before the label so the handler runs only when an error occurs.
		Exit Sub
		
GetSubformDataRepeaterProps_Error: 
		' Saved for the checks inside the loops, which run after Resume Next returns there.
		lngErr = Err.Number
		Select Case Err.Number
			Case 438, 2455
				'do nothing
				Resume Next
			' Any other error shows a message and then still resumes, so the export carries on
			' with the next statement.
			Case Else
				MsgBox("GetSubformDataRepeaterProps() - Error #" & CStr(Err.Number) & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				Resume Next
		End Select
	End Sub
End Class
