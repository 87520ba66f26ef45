' Writes the property-setting lines for Access subform, tab-control and grid controls to output
' file number 3, mostly as VB.NET statements of the form Me.Name.Property = value. GetSubFormProps
' is the entry point for a subform. It stores the control's size in mintSubFormWidth and
' mintSubFormHeight, reads the inner form's DefaultView through GetSubFormDefaultView, and picks
' the frame, sheet or data-repeater writer. The Me.-style writers take the name from mstrObjName
' and the position from GetControlLeft and GetFormSection, then scale it by /27*2. Each writer
' runs under On Error Resume Next, so a property the control lacks skips only that line.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.io
Imports Microsoft.VisualBasic.ControlChars

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Writes the same lines as PrintSubFormAsDataRepeater. The container gets DataRepeater1 added,
	''' its Location from the control's position and its Size from mintSubFormWidth and
	''' mintSubFormHeight, so those fields must be set beforehand. PrintDataRepeaterProps then adds
	''' the repeater's own lines.
	''' </summary>
	Public Sub PrintFormAsDataRepeater(ByRef mctlCurr As Object)
		Dim intLeft As Short
		Dim intTop As Short
		
		' Err.Clear drops any error left by an earlier call. Under Resume Next, a failing property
		' read skips only the PrintLine that used it.
		Err.Clear()
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			PrintLine(3, "    Me." & mstrObjName & ".Controls.Add(DataRepeater1)")
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & IIf(.Enabled, "True", "False"))
			
			intLeft = GetControlLeft(mctlCurr)
			' A Left of 1440 gives 1440 / 27 * 2 = 106.67, stored into the Short as 107. The
			' division runs in Double, so rounding happens only at the assignment.
			intLeft = ((intLeft / 27) * 2)
			
			intTop = GetFormSection(mctlCurr)
			intTop = ((intTop / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			intLeft = ((mintSubFormWidth / 27) * 2)
			intTop = ((mintSubFormHeight / 27) * 2)
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
			
			If mblnIsReport Then
				' Reports also get an indented Top line in property-block style, holding the
				' report section's offset.
				PrintLine(3, mstrNumSpcs & "      Top            = " & GetReportSection(mctlCurr))
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
		End With
		
		PrintDataRepeaterProps(mctlCurr)
	End Sub
	
	''' <summary>
	''' Reached from GetSubFormProps for a continuous subform when optContinuous(0) is not checked.
	''' </summary>
	Public Sub PrintSubFormAsDataRepeater(ByRef mctlCurr As Object)
		Dim intLeft As Short
		Dim intTop As Short
		
		Err.Clear()
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			PrintLine(3, "    Me." & mstrObjName & ".Controls.Add(DataRepeater1)")
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & IIf(.Enabled, "True", "False"))
			
			intLeft = GetControlLeft(mctlCurr)
			intLeft = ((intLeft / 27) * 2)
			
			intTop = GetFormSection(mctlCurr)
			intTop = ((intTop / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			intLeft = ((mintSubFormWidth / 27) * 2)
			intTop = ((mintSubFormHeight / 27) * 2)
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
			
			If mblnIsReport Then
				PrintLine(3, mstrNumSpcs & "      Top            = " & GetReportSection(mctlCurr))
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
		End With
		
		PrintDataRepeaterProps(mctlCurr)
		
	End Sub
	
	Public Sub PrintSubFormFrameProps(ByRef mctlCurr As Object)
		Dim strBackColor As String
		Dim intTop As Short
		Dim intLeft As Short
		
		strBackColor = ""
		
		Err.Clear()
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			' When BackStyle is 0, the colour of the section holding the control is used instead
			' of the control's own BackColor. The Win32 colour number is emitted for
			' ColorTranslator.FromWin32 to convert at run time.
			PrintLine(3, mstrNumSpcs & "    Me." & mstrObjName & ".BackColor     = System.Drawing.ColorTranslator.FromWin32(" & IIf(.BackStyle = 0, mfrmCurr.Section(.Section).BackColor, .BackColor) & ")")
			
			If .ControlType = Access.AcControlType.acBoundObjectFrame And mblnDataCtl Then
			End If
			
			PrintLine(3, mstrNumSpcs & "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))
			
			intLeft = GetControlLeft(mctlCurr)
			intLeft = ((intLeft / 27) * 2)
			
			intTop = GetFormSection(mctlCurr)
			intTop = ((intTop / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			' Unlike the repeater writers, the frame is sized from the control's own Width and
			' Height. For example, 2700 by 1350 becomes 200 by 100.
			intLeft = ((.Width / 27) * 2)
			intTop = ((.Height / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
			
			If (Not IsDBNull(.SourceDoc)) And Len(.SourceDoc) Then
			End If
			
			If mblnIsReport Then
			End If
			
			PrintLine(3, mstrNumSpcs & "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
			
		End With
	End Sub
	
	''' <summary>
	''' Writes a Begin MSDataGridLib.MSHFlexGrid block in property-block syntax, with Height, Width,
	''' Left and Top unscaled and Visible as -1 or 0. DataMember is the last entry of
	''' marrRecordsetNames; if that array is Nothing, the UBound error skips that line.
	''' </summary>
	Public Sub PrintMSHFlexGridProps(ByRef mctlCurr As Object)
		
		Err.Clear()
		
		On Error Resume Next
		
		With mctlCurr
			
			PrintLine(3, mstrNumSpcs & "   Begin MSDataGridLib.MSHFlexGrid " & mstrObjName)
			PrintLine(3, mstrNumSpcs & "      Height         = " & CStr(mintSubFormHeight))
			PrintLine(3, mstrNumSpcs & "      Left           = " & GetControlLeft(mctlCurr))
			If mblnIsReport Then
				PrintLine(3, mstrNumSpcs & "      Top            = " & GetReportSection(mctlCurr))
			Else
				PrintLine(3, mstrNumSpcs & "      Top            = " & GetFormSection(mctlCurr))
			End If
			PrintLine(3, mstrNumSpcs & "      Visible        = " & IIf(.Visible, "-1", "0"))
			
			PrintLine(3, mstrNumSpcs & "      Width          = " & CStr(mintSubFormWidth))
			PrintLine(3, mstrNumSpcs & "      Cols           = 0")
			PrintLine(3, mstrNumSpcs & "      FixedCols      = 0")
			PrintLine(3, mstrNumSpcs & "      AllowUserResizing= 3")
			PrintLine(3, mstrNumSpcs & "      DataMember     = " & marrRecordsetNames(UBound(marrRecordsetNames)))
			PrintLine(3, mstrNumSpcs & "      _NumberOfBands = 0")
		End With
		
	End Sub
	
	
	Public Sub PrintTabControlProps(ByRef mctlCurr As Object)
		Dim intPrevTab As Short
		Dim intTop As Short
		Dim intLeft As Short
		
		Err.Clear()
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))
			
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & .TabIndex)
			PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop, "True", "False"))
			
			
			If mblnIsReport Then
			Else
				' For a report, intTop stays 0, because only forms read GetFormSection.
				intTop = GetFormSection(mctlCurr)
			End If
			PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
			
			' mintTabWidth holds the tab control's width for the Size line below and stays set
			' after this call.
			mintTabWidth = .Width
			
			intLeft = GetControlLeft(mctlCurr)
			intLeft = ((intLeft / 27) * 2)
			
			' Inside a subform the top moves down 240 before scaling. A top of 0 becomes 240 / 27
			' * 2 = 17.78, written as 18.
			intTop = IIf(mblnInSubForm, intTop + 240, intTop)
			
			intTop = ((intTop / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name =  """ & mstrObjName & """")
			
			
			intLeft = ((mintTabWidth / 27) * 2)
			intTop = ((.Height / 27) * 2)
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
			
			
		End With
		
	End Sub

	''' <summary>
	''' Returns the DefaultView of the form shown in a subform control, 0 single and 1 continuous,
	''' and keeps that form in mfrmSub, whose controls InitFormControls and SetupWithEvents read.
	''' </summary>
	Public Function GetSubFormDefaultView(ByRef ctl As Object) As Short
		
		On Error Resume Next
		
		' Clearing first means that if ctl.Form fails, mfrmSub is Nothing rather than a form left
		' from an earlier subform.
		mfrmSub = Nothing
		mfrmSub = ctl.Form
		' If DefaultView cannot be read, the function keeps its default of 0, so the caller takes
		' the single-form frame path.
		GetSubFormDefaultView = mfrmSub.DefaultView
		
	End Function
	
	''' <summary>
	''' Writes a subform control's property lines as InitFormControls created it: the GroupBox
	''' alone for a single form, else with DataGridViewN (optContinuous(0)) or DataRepeater1.
	''' </summary>
	Public Sub GetSubFormProps(ByVal mctlCurr As Object)
		
		On Error Resume Next
		
		' The grid and repeater writers size the GroupBox from these fields.
		mintSubFormWidth = mctlCurr.Width
		mintSubFormHeight = mctlCurr.Height
		
		' Besides choosing the branch, this call sets mfrmSub to the subform's form as a side
		' effect.
		If GetSubFormDefaultView(mctlCurr) = 0 Then
			PrintSubFormFrameProps(mctlCurr)
		ElseIf optContinuous(0).Checked Then
			PrintSubFormAsSheet(mctlCurr)
		Else
			PrintSubFormAsDataRepeater(mctlCurr)
		End If
		
	End Sub
	
	''' <summary>
	''' Nothing is created for a subreport (InitFormControls, SetupWithEvents), so it has no
	''' property lines.
	''' </summary>
	Public Sub GetSubReportProps(ByVal mctlCurr As Object)
	End Sub
End Class
