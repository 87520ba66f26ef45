' Generates Windows Forms designer-style property assignments for Access option buttons, option
' groups, progress bars and rectangles, and writes them with PrintLine to file number 3. Each
' routine reads the passed control late-bound and emits lines for the control named by the shared
' mstrObjName. Positions and sizes are scaled by 2/27, with vertical offsets for tab pages and
' option groups. File 3, mstrObjName and the mbln flags must be set before any call. On Error
' Resume Next lets a property the control lacks skip that line instead of stopping the routine.
Imports Microsoft.Office.Interop.Access
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	Public Sub PrintOptionButtonProps(ByRef mctlCurr As Object)
		
		Dim mlngLeft, mlngTop As Short
		
		mlngLeft = 0
		mlngTop = 0
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(.Enabled, "True", "False"))
			
			mlngLeft = GetControlLeft(mctlCurr)
			
			' Worked example: 1350 / 27 * 2 = 100. The Double result is rounded when it is
			' assigned back to the Short.
			mlngLeft = mlngLeft / 27 * 2
			
			If mblnIsReport Then
				mlngTop = GetReportSection(mctlCurr)
			Else
				mlngTop = GetFormSection(mctlCurr)
			End If
			
			' The parent's runtime type picks the vertical offset. Form children are only scaled,
			' tab-page children lose 18 and option-group members gain 8.
			Select Case .Parent.GetType.Name
				
				Case "FormClass"
					mlngTop = mlngTop / 27 * 2
				Case Else 'Maybe Option Group?
					If .Parent.GetType.Name = "PageClass" Or .Parent.Parent.GetType.Name = "PageClass" Then
						' The offset is applied only while Err.Number is still 0. Any error
						' earlier in this routine, such as reading .Parent.Parent, leaves mlngTop
						' unscaled here.
						If Err.Number = 0 Then
							mlngTop = mlngTop / 27 * 2 - 18
						End If
					ElseIf .Parent.GetType.Name = "OptionGroupClass" Or .Parent.Parent.GetType.Name = "OptionGroupClass" Then
						If Err.Number = 0 Then
							' A top of zero or less is left as it is, with no scaling and no +8.
							If mlngTop > 0 Then
								mlngTop = mlngTop / 27 * 2 + 8
							End If
						Else
							mlngTop = mlngTop / 27 * 2
						End If
					Else
						mlngTop = mlngTop / 27 * 2
					End If
					
			End Select
			
			PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & mlngLeft & "," & mlngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			mlngLeft = .Width / 27 * 2
			mlngTop = .Height / 27 * 2
			PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & mlngLeft & "," & mlngTop & ")")
			
			mstrObjProp = IIf(Len(Trim(.Tag)), CheckObjProp(.Tag), .Tag)
			PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")
			' TabIndex and TabStop are left out for controls inside a frame.
			If Not mblnInFrameCtl Then
				PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & .TabIndex)
				PrintLine(3, "    Me." & mstrObjName & ".TabStop = " & IIf(.TabStop, "True", "False"))
			End If
			PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
	Public Sub PrintOptionGroupProps(ByRef mctlCurr As Object)
		
		Dim lngTop As Short
		Dim lngLeft As Short
		
		lngLeft = 0
		lngTop = 0
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			' Only a BackColor of exactly 16777215 produces a line, mapped to
			' SystemColors.Control. Any other color emits nothing.
			If .BackColor = 16777215 Then
				PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(.Enabled, "True", "False"))
			
			If mblnIsReport Then
				' The section top is kept in the shared field mintFrameTop, so the value lasts
				' beyond this call.
				mintFrameTop = GetReportSection(mctlCurr)
			Else
				mintFrameTop = GetFormSection(mctlCurr)
			End If
			
			lngLeft = GetControlLeft(mctlCurr)
			
			lngLeft = lngLeft / 27 * 2
			lngTop = IIf(mintFrameTop - 120S <= 0, 0, mintFrameTop - 120S)
			
			If mblnInTabCtl Then
				lngTop = lngTop / 27 * 2 - 18
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			lngLeft = .Width / 27 * 2
			lngTop = (.Height + 120S) / 27 * 2
			PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & .TabIndex)
			mstrObjProp = IIf(Len(Trim(.Tag)), CheckObjProp(.Tag), .Tag)
			PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")
			PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
	Public Sub PrintProgressBarProps(ByRef mctlCurr As Object)
		
		Dim lngTop As Short
		Dim lngLeft As Short
		
		lngLeft = 0
		lngTop = 0

		Err.Clear()
        On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))
			
			lngLeft = GetControlLeft(mctlCurr)
			
			lngLeft = lngLeft / 27 * 2
			' GetFormSection is used even for reports, and inside a tab control the offset is 20
			' rather than 18.
			lngTop = GetFormSection(mctlCurr)
			
			If mblnInTabCtl Then
				lngTop = lngTop / 27 * 2 - 20
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			lngLeft = .Width / 27 * 2
			lngTop = .Height / 27 * 2
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			
			' Max, Min, MousePointer and OLEDropMode are copied as raw values without any mapping.
			PrintLine(3, "    Me." & mstrObjName & ".Max           = " & .Max)
			PrintLine(3, "    Me." & mstrObjName & ".Min           = " & .Min)
			PrintLine(3, "    Me." & mstrObjName & ".MousePointer  = " & .MousePointer)
			PrintLine(3, "    Me." & mstrObjName & ".OLEDropMode   = " & .OLEDropMode)
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & .TabIndex)
			PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop, "True", "False"))
			PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
	''' <summary>
	''' Unlike the other routines, this one prints no header comment block.
	''' </summary>
	Public Sub PrintRectangleProps(ByRef mctlCurr As Object)
		
		Err.Clear()
		On Error Resume Next
		
		With mctlCurr
			
			' BackStyle is written only when the control is an Access rectangle.
			If .ControlType = AcControlType.acRectangle Then
				PrintLine(3, "    Me." & mstrObjName & ".BackStyle   = " & .BackStyle)
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".BorderColor = " & .BorderColor)
			' SpecialEffect 0 maps to None and 1 to FixedSingle. Every other value becomes
			' Fixed3D.
			If .SpecialEffect = 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.None")
			ElseIf .SpecialEffect = 1 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
			Else
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.Fixed3D")
			End If
			
			
			' A zero or negative BorderWidth produces no line.
			If .BorderWidth > 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderWidth = " & .BorderWidth)
			End If
			
			If mblnIsReport Then
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible     = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
End Class
