' Converts a late-bound mask-edit, toolbar or tree view control into VB.NET designer-style
' assignment lines and writes them to file number 3, which the caller must already have open. Each
' method first prints a three-line comment header holding mstrObjName and then one
' "Me.<name>.<Property> = ..." line per property. The methods rely on class state set beforehand:
' mstrObjName names the target, mblnInTabCtl shifts the vertical position, and mblnIsReport
' suppresses the Location line. Position comes from GetControlLeft and GetFormSection, and sizes
' come from the control's own Width and Height, all scaled the same way. The tree view method also
' calls GetFontProps to emit a Font line.
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
#Region "Printing ActiveX Common Properties"
	
	
	''Common property printing functions
	
	Public Sub PrintMaskEditProps(ByVal mctlCurr As Object)
		
		Dim lngWidth As Integer
		Dim lngHeight As Integer
		
        Err.Clear()
		' Any property the object does not expose, or any failing call, skips only that statement,
		' so that output line is simply missing while the rest are still written.
		On Error Resume Next
        ' Each control's block opens with a comment line holding its name between two bare comment
        ' lines, so blocks stay apart in the generated file.
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")
		
		With mctlCurr
            ' BackColor and ForeColor are written as fixed colours whatever the source control
            ' holds.
            PrintLine(3, "    Me." & mstrObjName & ".BackColor     = System.Drawing.Color.White")
            ' Any SpecialEffect above zero maps to FixedSingle, and zero or a negative value maps
            ' to Fixed3D.
            If .SpecialEffect > 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.FixedSingle")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle   = System.Windows.Forms.BorderStyle.Fixed3D")
            End If
            PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".ForeColor     = System.Drawing.Color.Black")
			
			' The division yields a Double that is rounded into the Integer; for example, a left
			' of 1350 gives 1350 / 27 = 50, then 50 * 2 = 100.
			lngWidth = GetControlLeft(mctlCurr)
			lngWidth = lngWidth / 27 * 2
			lngHeight = GetFormSection(mctlCurr)
			' Inside a tab control a further 18 is taken off, so a top of 1350 becomes 100 - 18 =
			' 82.
			If mblnInTabCtl = True Then
				lngHeight = lngHeight / 27 * 2 - 18
			Else
				lngHeight = lngHeight / 27 * 2
			End If
			
			' Reports get no Location line; the computed position is then unused.
			If mblnIsReport = True Then
			Else
                PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngWidth & "," & lngHeight & ")")
			End If
			
            PrintLine(3, "    Me." & mstrObjName & ".Name = " & Chr(34) & mstrObjName & Chr(34))
			
			' Height is divided by 27 without the width's doubling, so a height of 405 gives 15.
			lngWidth = .Width / 27 * 2
			lngHeight = .Height / 27
			
			' A scaled height above 20 is doubled and turns the box multiline; for example, 810 /
			' 27 = 30 becomes 60, while 540 / 27 = 20 stays single-line.
			If lngHeight > 20 Then
				lngHeight = lngHeight * 2
                PrintLine(3, "    Me." & mstrObjName & ".Multiline = True")
			End If
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngWidth & "," & lngHeight & ")")
            PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & .TabIndex)

            ' IIf evaluates both branches, so CheckObjProp is called in either case; a non-blank
            ' Tag prints its checked form, and a blank Tag prints unchanged.
            mstrObjProp = IIf(Len(Trim(.Tag)), modObjectConverter.CheckObjProp(.Tag), .Tag)
            PrintLine(3, "    Me." & mstrObjName & ".Tag           = " & Chr(34) & mstrObjProp & Chr(34))

            PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
		End With
		
	End Sub
	
	''' <summary>
	''' Writes the same position, size, tab and visibility lines as the mask-edit method, but with
	''' no colours, border, font or Tag.
	''' </summary>
	Public Sub PrintToolBarProps(ByRef mctlCurr As Object)
		
		Dim lngWidth As Integer
		Dim lngHeight As Integer
		
        Err.Clear()
		On Error Resume Next
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")
		
		With mctlCurr
            PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & IIf(.Enabled, "True", "False"))
            lngWidth = GetControlLeft(mctlCurr)
            lngWidth = lngWidth / 27 * 2
            lngHeight = GetFormSection(mctlCurr)
            If mblnInTabCtl = True Then
                lngHeight = lngHeight / 27 * 2 - 18
            Else
                lngHeight = lngHeight / 27 * 2
            End If

            If mblnIsReport = True Then
            Else
                PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngWidth & "," & lngHeight & ")")
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Name = " & Chr(34) & mstrObjName & Chr(34))

            lngWidth = .Width / 27 * 2
            lngHeight = .Height / 27

            ' Unlike the mask edit, the height is never doubled and no Multiline line is written.
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngWidth & "," & lngHeight & ")")

            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ". TabStop        = " & IIf(.TabStop, "True", "False"))

            'Beware - SP4 ToolTips still not fixed
            mstrObjProp = IIf(Len(Trim(.ToolTipText)), modObjectConverter.CheckObjProp(.ToolTipText), .ToolTipText)
            PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(.Visible, "True", "False"))
        End With

    End Sub
	
	''' <summary>
	''' Emits the tree view's behaviour and appearance properties, printing the enumerated ones as
	''' their raw numbers.
	''' </summary>
	Public Sub PrintTreeViewProps(ByRef mctlCurr As Object)
		
		Dim lngWidth As Integer
		Dim lngHeight As Integer
		
        Err.Clear()
		On Error Resume Next
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")
		
		With mctlCurr
            PrintLine(3, "    Me." & mstrObjName & ".Enabled        = " & IIf(.Enabled, "True", "False"))
			
			' Writes the Font line right after Enabled, using the same mstrObjName.
			GetFontProps(mctlCurr)
			
            PrintLine(3, "    Me." & mstrObjName & ".HideSelection  = " & IIf(.HideSelection, "True", "False"))
            ' Indentation, LabelEdit and the later numeric settings are copied as plain values
            ' with no mapping to .NET enumerations.
            PrintLine(3, "    Me." & mstrObjName & ".Indentation    = " & .Indentation)
            PrintLine(3, "    Me." & mstrObjName & ".LabelEdit      = " & .LabelEdit)
            lngWidth = GetControlLeft(mctlCurr)
            lngWidth = lngWidth / 27 * 2
            lngHeight = GetFormSection(mctlCurr)
            If mblnInTabCtl = True Then
                lngHeight = lngHeight / 27 * 2 - 18
            Else
                lngHeight = lngHeight / 27 * 2
            End If

            If mblnIsReport = True Then
            Else
                PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & lngWidth & "," & lngHeight & ")")
            End If
			
            lngWidth = .Width / 27 * 2
            lngHeight = .Height / 27
			
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & lngWidth & "," & lngHeight & ")")
            PrintLine(3, "    Me." & mstrObjName & ".LineStyle      = " & .LineStyle)
            PrintLine(3, "    Me." & mstrObjName & ".MousePointer   = " & .MousePointer)
            PrintLine(3, "    Me." & mstrObjName & ".OLEDragMode    = " & .OLEDragMode)
            PrintLine(3, "    Me." & mstrObjName & ".OLEDropMode    = " & .OLEDropMode)
            ' PathSeparator is wrapped in quote characters so that it lands in the output as a
            ' string literal.
            PrintLine(3, "    Me." & mstrObjName & ".PathSeparator  = " & Chr(34) & .PathSeparator & Chr(34))
            PrintLine(3, "    Me." & mstrObjName & ".Sorted         = " & IIf(.Sorted, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".Style          = " & .Style)
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop        = " & IIf(.TabStop, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
        End With

    End Sub
	
	''' <summary>
	''' Writes the control's font as one line, e.g. New System.Drawing.Font("Tahoma", 8!,
	''' System.Drawing.FontStyle.Regular Or System.Drawing.FontStyle.Bold); a font property the
	''' control lacks leaves the line out.
	''' </summary>
	Public Sub GetFontProps(ByRef mctlCurr As Object)
		
		On Error Resume Next
		
		With mctlCurr
            ' Every style starts from Regular and ORs in each flag that is set; for example, bold
            ' plus italic gives "Regular Or Bold Or Italic", and the "!" suffix makes the size a
            ' Single literal.
            PrintLine(3, "    Me." & mstrObjName & ".Font           = New System.Drawing.Font(""" & .FontName & """, " & .FontSize & "!, System.Drawing.FontStyle.Regular" & IIf(.FontBold, " Or System.Drawing.FontStyle.Bold", "") & IIf(.FontItalic, " Or System.Drawing.FontStyle.Italic", "") & IIf(.FontUnderline, " Or System.Drawing.FontStyle.Underline", "") & ")")
		End With
		
	End Sub
	
#End Region
End Class
