' Generates VB.NET designer statements that rebuild image, image-combo and image-list controls,
' writing each statement as a line to file number 3. Each method reads properties from the
' late-bound source control and emits a block headed by the control name taken from mstrObjName.
' The image and image-combo methods scale positions and sizes by dividing by 27 and multiplying by
' 2. PrintImageProps also reads the mblnIsReport, mblnInTabCtl and mblnInFrameCtl flags, so these
' and mstrObjName must be set before a method is called.
Option Strict Off
Option Explicit On 
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	Public Sub PrintImageProps(ByRef mctlCurr As Object)
		
		Dim intLeft As Short
		Dim intTop As Short
		
		intLeft = 0
		intTop = 0
		
		' With Resume Next, a missing property or a failed conversion skips only that statement,
		' so a line may be left out or may print a value kept from an earlier step.
		On Error Resume Next ' Defer error trapping.
		
		With mctlCurr
			PrintLine(3, "'")
			PrintLine(3, "'" & mstrObjName & "")
			PrintLine(3, "'")
			
			'handle the border for an image control
			If .SpecialEffect = 0 And .BorderStyle = 0 Then
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.None")
			' The source SpecialEffect and BorderStyle values are mapped together: 0 and 0 gives
			' None, 1 and 0 gives FixedSingle, and any other pair, including any nonzero
			' BorderStyle, gives Fixed3D.
			ElseIf .SpecialEffect = 1 And .BorderStyle = 0 Then 
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle")
			Else
				PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D")
			End If
			'make all image controls enabled (to allow for click events)
			PrintLine(3, "    Me." & mstrObjName & ".Enabled = True")
			
			' The placeholder values "(none)" and "(bitmap)" produce no Image line; any other
			' value is emitted as a file path for Image.FromFile.
			If .Picture <> "(none)" And .Picture <> "(bitmap)" Then
                PrintLine(3, "    Me." & mstrObjName & ".Image = System.Drawing.Image.FromFile(""" & .Picture & """)")
			End If
			
			'get the top and left properties
			intLeft = GetControlLeft(mctlCurr)
			' The division yields a Double that is rounded into the Short, so a left of 2700
			' becomes 200, and 100 becomes 7.41, which rounds to 7.
			intLeft = intLeft / 27 * 2
			If mblnIsReport Then
				intTop = GetReportSection(mctlCurr)
			Else
				intTop = GetFormSection(mctlCurr)
			End If
			
			' Offsets are applied after scaling, so a top of 1350 gives 82 inside a tab control,
			' 109 inside a frame, and 100 otherwise.
			If mblnInTabCtl Then
				intTop = intTop / 27 * 2 - 18
			ElseIf mblnInFrameCtl Then 
				intTop = intTop / 27 * 2 + 9
			Else
				intTop = intTop / 27 * 2
			End If
			
			PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & intLeft & "," & intTop & ")")
			
			PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")
			
			'get the height and width properties
			intLeft = (.Width / 27) * 2
            intTop = (.Height / 27) * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
            ' handle the Tag property - convert the field names if needed
            mstrObjProp = IIf(Len(Trim(.Tag)), modObjectConverter.CheckObjProp(.Tag), .Tag)
            PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")
            PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible, "True", "False"))
        End With
    End Sub

    ''' <summary>
    ''' The top always comes from GetFormSection, with no report, tab or frame handling; the text is
    ''' trimmed.
    ''' </summary>
    Public Sub PrintImageComboProps(ByRef mctlCurr As Object)

        Dim intLeft As Short
        Dim intTop As Short

        intLeft = 0
        intTop = 0

        On Error Resume Next ' Defer error trapping.

        With mctlCurr
            PrintLine(3, "'")
            PrintLine(3, "'" & mstrObjName & "")
            PrintLine(3, "'")
            PrintLine(3, "    Me." & mstrObjName & ".BackColor  = System.Drawing.Color.White")
            PrintLine(3, "    Me." & mstrObjName & ".ForeColor  = System.Drawing.Color.Black")

            'get the top and left properties
            intLeft = GetControlLeft(mctlCurr)
            intLeft = intLeft / 27 * 2
            intTop = GetFormSection(mctlCurr)
            intTop = intTop / 27 * 2
            PrintLine(3, "    Me." & mstrObjName & ".Location   =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")
            PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")

            'get the height and width properties
            intLeft = (.Width / 27) * 2
            intTop = (.Height / 27) * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex   = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop    = " & .TabStop)
            PrintLine(3, "    Me." & mstrObjName & ".Text       = """ & Trim(.Text) & """")
        End With

    End Sub

    ''' <summary>
    ''' Size comes from the per-image dimensions, using the same scaling, and no Location is
    ''' written.
    ''' </summary>
    Public Sub PrintImageListProps(ByRef mctlCurr As Object)

        Dim intLeft As Short
        Dim intTop As Short

        intLeft = 0
        intTop = 0

        On Error Resume Next ' Defer error trapping.

        With mctlCurr
            PrintLine(3, "'")
            PrintLine(3, "'" & mstrObjName & "")
            PrintLine(3, "'")
            ' The source BackColor number is passed unchanged to ColorTranslator.FromWin32 in the
            ' generated code.
            PrintLine(3, "    Me." & mstrObjName & ".BackColor  = System.Drawing.ColorTranslator.FromWin32(" & .BackColor & ")")
            PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")
            intLeft = (.ImageWidth / 27) * 2
            intTop = (.ImageHeight / 27) * 2
            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")
            ' TransparentColor is fixed at Transparent whatever the source holds; only
            ' UseMaskColor is copied.
            PrintLine(3, "    Me." & mstrObjName & ".TransparentColor     = System.Drawing.Color.Transparent")
            PrintLine(3, "    Me." & mstrObjName & ".UseMaskColor  = " & IIf(.UseMaskColor, "True", "False"))
        End With

    End Sub

End Class
