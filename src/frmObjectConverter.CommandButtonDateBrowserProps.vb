' Writes VB.NET designer-style statements that rebuild command button, MonthView, DateTimePicker
' and WebBrowser controls, printing them to file number 3, which must already be open. Each
' routine reads the current control late-bound through Object and first prints a comment header
' naming it. It then scales position and size from the source units to pixels by dividing by 27
' and multiplying by 2, and prints the remaining properties. The caller must set the shared fields
' mstrObjName, mblnInTabCtl, mblnInFrameCtl and mblnIsReport first. mstrObjProp is overwritten as
' scratch space.
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	
	Public Sub PrintCommandButtonProps(ByRef mctlCurr As Object)
		
		' ---------------------------------------------------------------------------------------
		' this routine handles the command button controls
		' ---------------------------------------------------------------------------------------
		Dim lngLeft As Short
		' Short holds only up to 32767. If a scaled value overflows, the error is skipped under
		' Resume Next and the variable keeps its earlier value.
		Dim lngTop As Short
		
		Err.Clear()
		' Every statement after this runs under Resume Next, so a property this control type lacks
		' only drops that one emitted line instead of stopping the conversion.
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(.Enabled, "True", "False"))
			' The placeholder texts "(none)" and "(bitmap)" have no file behind them, so only a
			' real path becomes an Image.FromFile call.
			If .Picture <> "(none)" And .Picture <> "(bitmap)" Then
				PrintLine(3, "    Me." & mstrObjName & ".Image = System.Drawing.Image.FromFile(""" & .Picture & """)")
			End If
			
			lngLeft = GetControlLeft(mctlCurr)
			' The Double quotient is rounded into a Short. For example, a left of 1350 gives 1350
			' / 27 * 2 = 100, and 100 gives 7.407, stored as 7.
			lngLeft = lngLeft / 27 * 2
			
			If mblnIsReport Then
				' Only this routine chooses between report and form sections. The other routines
				' always call GetFormSection.
				lngTop = GetReportSection(mctlCurr)
			Else
				lngTop = GetFormSection(mctlCurr)
			End If
			
			If mblnInTabCtl Then
				' The same scaling applies, plus a container offset. For example, a top of 540
				' becomes 40 normally, 22 inside a tab control and 49 inside a frame.
				lngTop = lngTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				lngTop = lngTop / 27 * 2 + 9
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			' The position variables are reused to hold the scaled width and height.
			lngLeft = .Width / 27 * 2
			lngTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			' Controls inside a frame emit neither TabStop nor TabIndex, so both checks test the
			' same flag.
			If Not mblnInFrameCtl Then
				PrintLine(3, "    Me." & mstrObjName & ".TabStop = " & IIf(.TabStop, "True", "False"))
			End If
			If Not mblnInFrameCtl Then
				' Command Buttons in a Frame should NOT have a TabIndex
				PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & .TabIndex)
			End If
			
			' CheckObjProp runs only on captions that are not blank. An empty or all-space caption
			' is emitted unchanged.
			mstrObjProp = IIf(Len(Trim(.Caption)) <> 0, CheckObjProp(.Caption), .Caption)
			PrintLine(3, "    Me." & mstrObjName & ".Text = """ & mstrObjProp _
			 & """")
			
			' The Tag follows the same rule as the caption: only a non-blank value passes through
			' CheckObjProp.
			mstrObjProp = IIf(Len(Trim(.Tag)) <> 0, CheckObjProp(.Tag), .Tag)
			PrintLine(3, "    Me." & mstrObjName & ".Tag           = """ & mstrObjProp & """")
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
			
		End With
		
	End Sub
	
	''' <summary>
	''' The MonthView output contains only layout, TabIndex and Visibility. No Tag or caption is
	''' emitted.
	''' </summary>
	Public Sub PrintCalendarProps(ByRef mctlCurr As Object)
		
		' ---------------------------------------------------------------------------------------
		' this routine handles the MonthView controls
		' ---------------------------------------------------------------------------------------
		Dim lngLeft As Short
		Dim lngTop As Short
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			lngLeft = GetControlLeft(mctlCurr)
			lngLeft = lngLeft / 27 * 2
			' Top always comes from the form section, even when a report is being converted.
			lngTop = GetFormSection(mctlCurr)
			
			If mblnInTabCtl Then
				lngTop = lngTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				lngTop = lngTop / 27 * 2 + 9
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location   =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")
			
			lngLeft = .Width / 27 * 2
			lngTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex   = " & .TabIndex)
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible    = " & IIf(.Visible, "True", "False"))
			
		End With
		
	End Sub
	
	''' <summary>
	''' This mirrors the calendar routine and adds a Tag line filtered like the button's Tag.
	''' </summary>
	Public Sub PrintDateTimePickerProps(ByVal mctlCurr As Object)
		
		' ---------------------------------------------------------------------------------------
		' this routine handles the DateTimePicker controls
		' ---------------------------------------------------------------------------------------
		Dim lngLeft As Short
		Dim lngTop As Short
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			lngLeft = GetControlLeft(mctlCurr)
			lngLeft = lngLeft / 27 * 2
			lngTop = GetFormSection(mctlCurr)
			
			If mblnInTabCtl Then
				lngTop = lngTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				lngTop = lngTop / 27 * 2 + 9
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location   =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")
			
			lngLeft = .Width / 27 * 2
			lngTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			
			' Unlike the other lines, the padding before "=" here does not line up with its
			' neighbours. This affects only the layout of the generated text.
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex          = " & .TabIndex)
			mstrObjProp = IIf(Len(Trim(.Tag)) <> 0, CheckObjProp(.Tag), .Tag)
			PrintLine(3, "    Me." & mstrObjName & ".Tag        = """ & mstrObjProp & """")
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible    = " & IIf(.Visible, "True", "False"))
			
		End With
		
	End Sub
	
	''' <summary>
	''' This follows the DateTimePicker layout and also emits a fixed MinimumSize.
	''' </summary>
	Public Sub PrintWebBrowserProps(ByVal mctlCurr As Object)
		
		' ---------------------------------------------------------------------------------------
		' this routine handles the WebBrowser controls
		' ---------------------------------------------------------------------------------------
		Dim lngLeft As Short
		Dim lngTop As Short
		
		Err.Clear()
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
		With mctlCurr
			
			lngLeft = GetControlLeft(mctlCurr)
			lngLeft = lngLeft / 27 * 2
			lngTop = GetFormSection(mctlCurr)
			
			If mblnInTabCtl Then
				lngTop = lngTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				lngTop = lngTop / 27 * 2 + 9
			Else
				lngTop = lngTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location    =  New System.Drawing.Point(" & lngLeft & "," & lngTop & ")")
			
			' The 20 by 20 minimum is a constant and is not taken from the source control.
			lngLeft = 20
			lngTop = 20
			PrintLine(3, "    Me." & mstrObjName & ".MinimumSize =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name        = """ & mstrObjName & """")
			
			' Size is scaled with the same divide-by-27, times-2 rule as the position.
			lngLeft = .Width / 27 * 2
			lngTop = .Height / 27 * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size        =  New System.Drawing.Size(" & lngLeft & "," & lngTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex    = " & .TabIndex)
			mstrObjProp = IIf(Len(Trim(.Tag)) <> 0, CheckObjProp(.Tag), .Tag)
			PrintLine(3, "    Me." & mstrObjName & ".Tag         = """ & mstrObjProp & """")
			
			PrintLine(3, "    Me." & mstrObjName & ".Visible     = " & IIf(.Visible, "True", "False"))
			
		End With
		
	End Sub
End Class
