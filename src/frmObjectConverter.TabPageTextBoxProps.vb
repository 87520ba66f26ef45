' Writes VB.NET designer-style property assignment lines to open file number 3 for three kinds of
' source control: a tab page, a tab strip and a text box. Each method takes the source control
' late-bound and reads its properties through a With block. Each one first prints a three-line
' comment header naming the control. The control name and placement flags come from shared fields
' such as mstrObjName, mblnIsReport, mblnInSubForm, mblnInTabCtl and mblnInFrameCtl. Positions and
' sizes are divided by 27 and doubled before being written, so file 3 and these fields must be set
' before any call.
Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With On Error Resume Next, a property the source object lacks just drops its output line
    ''' instead of stopping the method.
    ''' </summary>
    Sub PrintTabPageProps(ByVal mctlCurr As Object)

        Dim intSect As Short
        Dim intCtlLeft As Short
        Dim intCtlTop As Short

        On Error Resume Next

        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr

            PrintLine(3, "      Me." & mstrObjName & ".Enabled       = " & IIf(.Enabled, "True", "False"))

            ' For reports intSect keeps its default of 0, so the page's top comes out as 0, or 240
            ' before scaling inside a subform.
            If mblnIsReport Then
            Else
                intSect = GetFormSection(mctlCurr)
            End If

            intCtlLeft = GetControlLeft(mctlCurr)
            ' The division gives a Double that is rounded when stored in the Short, e.g. a left of
            ' 1350 becomes 1350/27*2 = 100.
            intCtlLeft = intCtlLeft / 27 * 2
            ' The 240 is added before scaling, so a subform moves the page down by 240/27*2 ≈
            ' 17.8, which rounds to 18.
            intCtlTop = IIf(mblnInSubForm, intSect + 240, intSect)
            intCtlTop = intCtlTop / 27 * 2

            PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intCtlLeft & "," & intCtlTop & ")")
            PrintLine(3, "    Me." & mstrObjName & ".Name =  """ & mstrObjName & """")

            ' The unscaled source width is kept in the shared field mintTabWidth before it is
            ' scaled for Size.
            mintTabWidth = .Width
            intCtlLeft = mintTabWidth / 27 * 2
            intCtlTop = .Height / 27 * 2

            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intCtlLeft & "," & intCtlTop & ")")

            PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(.TabStop, "True", "False"))

            PrintLine(3, "    Me." & mstrObjName & ".Text =  """ & .Caption & """")

        End With

    End Sub

    ''' <summary>
    ''' There is no On Error Resume Next here, so a missing property on the source object raises an
    ''' error to the caller rather than skipping the line.
    ''' </summary>
    Sub PrintTabStripProps(ByRef mctlCurr As Object)
        Dim intSect As Short

        Dim intCtlLeft As Short
        Dim intCtlTop As Short

        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr

            PrintLine(3, "      Enabled        = " & IIf(.Enabled, "True", "False"))

            intCtlLeft = GetControlLeft(mctlCurr)

            intCtlLeft = intCtlLeft / 27 * 2

            intSect = GetFormSection(mctlCurr)

            ' The offsets are applied after scaling, e.g. a section value of 2700 scales to 200,
            ' then becomes 182 inside a tab control or 209 inside a frame.
            If mblnInTabCtl Then
                intCtlTop = intSect / 27 * 2 - 18
            ElseIf mblnInFrameCtl Then
                intCtlTop = intSect / 27 * 2 + 9
            Else
                intCtlTop = intSect / 27 * 2
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intCtlLeft & "," & intCtlTop & ")")

            intCtlLeft = .Width / 27 * 2
            intCtlTop = .Height / 27 * 2

            PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intCtlLeft & "," & intCtlTop & ")")

            ' These properties are written as raw numeric values, not mapped to .NET enum names.
            PrintLine(3, "    Me." & mstrObjName & ".MousePointer   = " & .MousePointer)
            PrintLine(3, "    Me." & mstrObjName & ".MultiRow       = " & _
              IIf(.MultiRow, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".OLEDropMode    = " & .OLEDropMode)
            PrintLine(3, "    Me." & mstrObjName & ".ShowTips       = " & IIf(.ShowTips, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".Style          = " & .Style)
            PrintLine(3, "    Me." & mstrObjName & ".TabFixedHeight = " & .TabFixedHeight)
            PrintLine(3, "    Me." & mstrObjName & ".TabFixedWidth  = " & .TabFixedWidth)
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & .TabIndex)
            PrintLine(3, "    Me." & mstrObjName & ".TabStop        = " & IIf(.TabStop, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".TabWidthStyle  = " & .TabWidthStyle)
            PrintLine(3, "    Me." & mstrObjName & ".Visible        = " & IIf(.Visible, "True", "False"))
        End With

    End Sub

    Sub PrintTextBoxProps(ByRef mctlCurr As Object)
        Dim intSect As Short
        Dim intCtlLeft As Integer
        Dim intCtlTop As Integer


        On Error Resume Next

        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        With mctlCurr

            ' BackStyle 0 always maps to Control whatever the colour is; white or &HC0C0C0 with
            ' BackStyle 1 get named colours, and any other value is passed to FromWin32 as its
            ' number.
            If .BackStyle = 0 Then
                PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
            ElseIf (.BackColor = &HFFFFFF) And (.BackStyle = 1) Then
                PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.Color.White")
            ElseIf (.BackColor = &HC0C0C0) And (.BackStyle = 1) Then
                PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.ColorTranslator.FromWin32(" & .BackColor & ")")
            End If

            ' Only BorderStyle 0 with SpecialEffect 0 or 1 gives None or FixedSingle; every other
            ' combination becomes Fixed3D.
            If (.SpecialEffect = 0 And .BorderStyle = 0) Then
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.None")
            ElseIf (.SpecialEffect = 1 And .BorderStyle = 0) Then
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle")
            Else
                PrintLine(3, "    Me." & mstrObjName & ".BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D")
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(.Enabled, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".ForeColor = System.Drawing.ColorTranslator.FromWin32(" & .ForeColor & ")")

            .ImeMode = System.Windows.Forms.ImeMode.NoControl

            intCtlLeft = GetControlLeft(mctlCurr)
            intCtlLeft = intCtlLeft / 27 * 2

            ' Reports take the top from GetReportSection and forms from GetFormSection; both then
            ' share the scaling below.
            If mblnIsReport Then
                intCtlTop = GetReportSection(mctlCurr)
            Else
                intCtlTop = GetFormSection(mctlCurr)
            End If


            If mblnInTabCtl Then
                intCtlTop = intCtlTop / 27 * 2 - 18
            Else
                intCtlTop = intCtlTop / 27 * 2
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Location = New System.Drawing.Point(" & intCtlLeft & "," & intCtlTop & ")")

            intCtlLeft = .Width / 27 * 2
            ' Height is divided by 27 but not doubled unless the result exceeds 20, e.g. 405 gives
            ' 15 and stays single-line, while 810 gives 30, becomes 60 and emits Multiline = True.
            intCtlTop = .Height / 27

            If intCtlTop > 20 Then
                intCtlTop = intCtlTop * 2
                PrintLine(3, "    Me." & mstrObjName & ".Multiline = True")
            End If

            PrintLine(3, "    Me." & mstrObjName & ".Size =  New System.Drawing.Size(" & intCtlLeft & "," & intCtlTop & ")")

            PrintLine(3, "    Me." & mstrObjName & ".TabStop = " & IIf(.TabStop, "True", "False"))
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & .TabIndex)

            ' A non-blank Tag goes through CheckObjProp before being quoted, while a blank or
            ' whitespace-only Tag is written unchanged.
            mstrObjProp = IIf(Len(Trim(.Tag)) > 0, CheckObjProp(.Tag), .Tag)
            PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")
            PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(.Visible, "True", "False"))

        End With

    End Sub
End Class
