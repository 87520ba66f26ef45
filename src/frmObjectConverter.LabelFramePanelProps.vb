' Translates the properties of a source label, frame or panel control into VB.NET statements that
' set up an equivalent Windows Forms control, and writes them to file number 3. Each routine
' writes the control whose name is already in mstrObjName, so callers set that name first. The
' routines also read the shared flags mblnIsReport, mblnInTabCtl and mblnInFrameCtl. Positions and
' sizes are scaled by dividing by 27 and multiplying by 2. PrintAxFrameProps also recurses through
' GetControlProps for each child control it holds.
Option Strict Off
Option Explicit On
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	'===============================================================================
	' Description Controls module
	'===============================================================================
	
	Public Sub PrintLabelProps(ByRef mctlCurr As Object)
		'Display Labels
		'
		'2/11/2000 Make sure BorderStyle and BackStyle is defined for all Labels
		'
		'10/14/00 Replace quotes for Caption and Text property values
		'
		Dim nWidth As Short
		Dim nLeft As Short
		Dim nTop As Short
		
		' Any property the control lacks raises an error that is skipped, so the matching output
		' line may be missing without stopping the run.
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			' Only a BackStyle of 1 with white or &HC0C0C0 maps to a named colour. Any other
			' colour is written as its raw Win32 number.
			If .BackStyle = 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
			ElseIf .BackColor = &HFFFFFF And .BackStyle = 1 Then 
				PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.Color.White")
			ElseIf .BackColor = &HC0C0C0 And .BackStyle = 1 Then 
				PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
			Else
				PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.ColorTranslator.FromWin32(" & .BackColor & ")")
			End If
			' Only BorderStyle 0 lets SpecialEffect choose None or FixedSingle. Every other
			' combination becomes Fixed3D.
			If .SpecialEffect = 0 And .BorderStyle = 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.None")
			ElseIf .SpecialEffect = 1 And .BorderStyle = 0 Then 
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle")
			Else
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D")
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled = True")
			PrintLine(3, "    Me." & mstrObjName & ".ForeColor = System.Drawing.ColorTranslator.FromWin32(" & .ForeColor & ")")
		End With 
		
		nLeft = GetControlLeft(mctlCurr)
		' With Option Strict Off the result rounds into a Short. For example, a left of 1350
		' becomes 1350/27*2 = 100.
		nLeft = nLeft / 27 * 2
		
		If mblnIsReport = True Then
			nTop = GetReportSection(mctlCurr)
		Else
			nTop = GetFormSection(mctlCurr)
		End If
		
		With mctlCurr
			' The parent or grandparent type decides the vertical offset. Option groups add 9, but
			' only when the top is positive. Pages subtract 18.
			If (.Parent.GetType.Name = "OptionGroupClass") Or (.Parent.Parent.GetType.Name = "OptionGroupClass") Then
				If nTop > 0 Then
					nTop = nTop / 27 * 2 + 9
				End If
			ElseIf (.Parent.GetType.Name = "PageClass") Or (.Parent.Parent.GetType.Name = "PageClass") Then 
				nTop = nTop / 27 * 2 - 18
			Else
				nTop = nTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & nLeft & "," & nTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			nWidth = .Width / 27 * 2
			' nTop is reused here to hold the scaled height.
			nTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & nWidth & "," & nTop & ")")
			
			' The Tag line is written only when CheckObjProp returns non-empty text. Even then,
			' the written value is the trimmed raw Tag, not the checked text.
			mstrObjProp = IIf(Len(Trim(.Tag)), CheckObjProp(.Tag), .Tag)
			If Len(mstrObjProp) Then
				Call PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & Trim(.Tag) & """")
			End If
			
			' Blank captions skip CheckObjProp and are written as they are.
			mstrObjProp = IIf(Len(Trim(.Caption)), CheckObjProp(.Caption), .Caption)
			Call PrintLine(3, "    Me." & mstrObjName & ".Text = """ & mstrObjProp & """")
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible, "True", "False"))
		End With 
	End Sub
	
	Public Sub TestControlProps(ByVal mctlCurr As Object)
		
	End Sub
	
	Public Sub PrintAxFrameProps(ByVal mctlCurr As Object)
		'2/4/00 Add a work around for tab controls
		'       When .SpecialEffect was used w/o printing the
		'       .BorderStyle property
		
		Dim nCtlCount As Short
		Dim vCtl As Object
		Dim nWidth As Integer
		Dim nLeft As Integer
		Dim nTop As Integer
		Dim strCtrlName As String
		
		vCtl = Nothing
		strCtrlName = ""
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			'Move all the frames embedded controls to the new frame
			For nCtlCount = 0 To .Item.Count - 1
				strCtrlName = .Item(nCtlCount).Name
				PrintLine(3, "    Me." & mstrObjName & ".Controls.Add(" & strCtrlName & ")")
			Next 
			
			If .SpecialEffect = 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.None")
			ElseIf .SpecialEffect = 1 Then 
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
			Else
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.Fixed3D")
			End If
			
			' This FixedSingle line follows the SpecialEffect choice, so in the generated code it
			' is the assignment that takes effect.
			PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
			PrintLine(3, "    Me." & mstrObjName & ".Enabled       = True")
			
			' Reports get no Location line. For forms, the tab and frame flags choose the offset:
			' minus 18 inside a tab, plus 9 inside a frame.
			If mblnIsReport = True Then
			Else
				nLeft = GetControlLeft(mctlCurr)
				nLeft = nLeft / 27 * 2
				
				nTop = GetFormSection(mctlCurr)
				If mblnInTabCtl = True Then
					nTop = nTop / 27 * 2 - 18
				ElseIf mblnInFrameCtl = True Then 
					nTop = nTop / 27 * 2 + 9
				Else
					nTop = nTop / 27 * 2
				End If
				
				PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & nLeft & "," & nTop & ")")
			End If
			PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")
			
			nWidth = .Width / 27 * 2
			nTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & nWidth & "," & nTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			' For each child, the shared object name and frame flag are set before calling
			' GetControlProps, so the child's output is offset as a frame member.
			For nCtlCount = 0 To .Item.Count - 1
				vCtl = .item(nCtlCount)
				
				With vCtl
					Me.mstrObjName = ChkObjName(.Name)
					mblnInFrameCtl = True
					Call GetControlProps(vCtl)
				End With 
			Next 
		End With 
	End Sub
	
	Public Sub PrintPanelProps(ByVal mctlCurr As Object)
		Dim nWidth As Integer
		Dim nLeft As Integer
		Dim nTop As Integer
		
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			PrintLine(3, "    Me." & mstrObjName & ".Enabled       = True")
			
			' Uses the same report check and tab or frame offsets as PrintAxFrameProps.
			If mblnIsReport = True Then
			Else
				nLeft = GetControlLeft(mctlCurr)
				nLeft = nLeft / 27 * 2
				
				nTop = GetFormSection(mctlCurr)
				If mblnInTabCtl = True Then
					nTop = nTop / 27 * 2 - 18
				ElseIf mblnInFrameCtl = True Then 
					nTop = nTop / 27 * 2 + 9
				Else
					nTop = nTop / 27 * 2
				End If
				
				PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & nLeft & "," & nTop & ")")
			End If
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			' Panels get one extra unit in each direction. For example, a width of 2700 becomes
			' 2700/27*2+1 = 201.
			nWidth = .Width / 27 * 2 + 1
			nTop = .Height / 27 * 2 + 1
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & nWidth & "," & nTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
		End With 
	End Sub
End Class
