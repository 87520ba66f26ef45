' Writes VB.NET designer-style property assignments for an up-down control and a common dialog
' control to file number 3, each block headed by comment lines holding the name in mstrObjName.
' Positions and sizes are scaled by 2/27 before they are written. Both methods run under On Error
' Resume Next, so a statement whose property read or conversion fails is skipped and the rest
' still run. PrintCommonDialogProps writes one group of properties, chosen by what the control has
' set, and then stores the name in mstrComnDlgName.
Option Strict Off
Option Explicit On
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	Sub PrintUpDownProps(ByVal mctlCurr)
		
		Dim intLeft As Short
		Dim intTop As Short
		
		' Under Resume Next, an overflow when assigning to a Short skips only that statement and
		' leaves the variable at its previous value.
		On Error Resume Next
		
		PrintLine(3, "'")
		PrintLine(3, "'" & mstrObjName & "")
		PrintLine(3, "'")
		
        With mctlCurr
			intLeft = GetControlLeft(mctlCurr)
			' Dividing by 27 and then doubling scales by 2/27, so a Left of 1350 becomes 100. The
			' result is rounded to a Short, and a value that overflows leaves intLeft unchanged.
			intLeft = intLeft / 27 * 2
			
			' The vertical value comes from GetFormSection, not a Top read. After scaling,
			' tab-control children move up 18 and frame children down 9, so 1350 gives 100, then
			' 82 or 109.
			intTop = GetFormSection(mctlCurr)
			If mblnInTabCtl Then
				intTop = intTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				intTop = intTop / 27 * 2 + 9
			Else
				intTop = intTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name     = " & Chr(34) & mstrObjName & Chr(34))
			
			' Width and Height use the same 2/27 scale, so a Width of 2700 becomes 200.
			intLeft = (.Width / 27) * 2
			intTop = (.Height / 27) * 2
			
			PrintLine(3, "    Me." & mstrObjName & ".Size     =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & .TabIndex)
			
			' A Tag with non-blank text is passed through CheckObjProp, while an empty or
			' all-space Tag is written unchanged.
			mstrObjProp = IIf(Len(Trim(.Tag)), CheckObjProp(.Tag), .Tag)
			
			PrintLine(3, "    Me." & mstrObjName & ".Tag      = " & Chr(34) & mstrObjProp & Chr(34))
			
			' Visible is written as the literal text True or False, not as a number.
			PrintLine(3, "    Me." & mstrObjName & ".Visible  = " & IIf(.Visible, "True", "False"))
        End With
		
	End Sub
	
    Sub PrintCommonDialogProps(ByRef mctlCurr As Object)

        Dim col As Short

        On Error Resume Next

        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr

            For col = 0 To mctlCurr.properties.Count - 1

            Next col

            ' Only the first matching branch writes lines. A non-empty FileName takes precedence
            ' over Color, Color over FontName, FontName over PrinterDefault, and PrinterDefault
            ' over HelpFile.
            If Len(.FileName) > 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".DefaultExt    = " & Chr(34) & .DefaultExt & Chr(34))
                PrintLine(3, "    Me." & mstrObjName & ".FileName      = " & Chr(34) & .FileName & Chr(34))
                PrintLine(3, "    Me." & mstrObjName & ".Filter        = " & Chr(34) & .Filter & Chr(34))
                PrintLine(3, "    Me." & mstrObjName & ".FilterIndex   = " & .FilterIndex)
                PrintLine(3, "    Me." & mstrObjName & ".InitDir       = " & Chr(34) & .InitDir & Chr(34))

                ' A MaxFileSize of zero is still written; only negative values are left out.
                If .MaxFileSize >= 0 Then
                    PrintLine(3, "    Me." & mstrObjName & ".MaxFileSize   = " & .MaxFileSize)
                End If

            ElseIf .Color > 0 Then
                ' Color is emitted as a Win32 color value wrapped in ColorTranslator.FromWin32, so
                ' 255 becomes FromWin32(255).
                PrintLine(3, "    Me." & mstrObjName & ".Color         = System.Drawing.ColorTranslator.FromWin32(" & .Color & ")")
            ElseIf Len(.Fontname) > 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".FontName      = " & Chr(34) & .FontName & Chr(34))
                PrintLine(3, "    Me." & mstrObjName & ".FontBold      = " & IIf(.FontBold, "True", "False"))
                PrintLine(3, "    Me." & mstrObjName & ".FontItalic    = " & IIf(.FontItalic, "True", "False"))
                PrintLine(3, "    Me." & mstrObjName & ".FontSize      = " & .FontSize)
                PrintLine(3, "    Me." & mstrObjName & ".FontStrikeThru= " & IIf(.FontStrikethru, "True", "False"))
                PrintLine(3, "    Me." & mstrObjName & ".FontUnderLine = " & IIf(.FontUnderline, "True", "False"))
            ElseIf .PrinterDefault >= 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".Copies        = " & .Copies)
                PrintLine(3, "    Me." & mstrObjName & ".Flags         = " & .Flags)
                PrintLine(3, "    Me." & mstrObjName & ".FromPage      = " & .FromPage)
                PrintLine(3, "    Me." & mstrObjName & ".Max           = " & .Max)
                PrintLine(3, "    Me." & mstrObjName & ".Min           = " & .Min)
                PrintLine(3, "    Me." & mstrObjName & ".PrinterDefault= " & IIf(.PrinterDefault, "True", "False"))
                PrintLine(3, "    Me." & mstrObjName & ".ToPage        = " & .ToPage)
            ElseIf Len(.HelpFile) > 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".HelpCommand   = " & .HelpCommand)
                PrintLine(3, "    Me." & mstrObjName & ".HelpContextID   = " & .HelpContextID)
                PrintLine(3, "    Me." & mstrObjName & ".HelpContext   = " & .HelpContext)
                PrintLine(3, "    Me." & mstrObjName & ".HelpFile      = " & Chr(34) & .HelpFile & Chr(34))
                PrintLine(3, "    Me." & mstrObjName & ".HelpKey       = " & Chr(34) & .HelpKey & Chr(34))
            End If

            ' The name is recorded after every call, whichever branch ran, even when no property
            ' lines were written.
            mstrComnDlgName = mstrObjName
        End With

    End Sub
End Class
