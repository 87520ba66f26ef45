Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter shadows the mctlCurr field, so inside this method mctlCurr always means the
    ''' control passed in, not the field.
    ''' </summary>
    Sub PrintStatusBarProps(ByRef mctlCurr As Object)
        ' Purpose:       Prints the StatusBar control's Properties
        '                along with the appropriate Declarations.

        Dim intLeft, intTop As Short
        Dim ctlFormBar As Object

        ' Clearing Err here means any later Err check reflects only errors raised in this method.
        Err.Clear()

        ' From here on, a property the control lacks skips just that statement, so its output line
        ' is left out rather than stopping the whole conversion.
        On Error Resume Next

        ' Print declaration.
        PrintLine(3, "'")
        ' PrintLine writes to file number 3, which must already be open before any of these
        ' methods is called.
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        ctlFormBar = mctlCurr

        'Properties for the status bar control.
        ' *** Enabled
        PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(ctlFormBar.Enabled = True, "True", "False"))

        ' Every position and size is scaled by /27*2; for example, 2700 becomes 200.
        intLeft = GetControlLeft(mctlCurr)
        'Fudge factor to fix the width
        intLeft = intLeft / 27 * 2
        ' The status bar always takes its top from GetFormSection, even when mblnIsReport is set.
        intTop = GetFormSection(mctlCurr)
        ' The tab control test comes first, so a control flagged as both in a tab and in a frame
        ' gets the -18 offset.
        If mblnInTabCtl = True Then
            'first verify page number for page offset
            intTop = intTop / 27 * 2 - 18
        ElseIf mblnInFrameCtl = True Then
            'adjust to frame
            intTop = intTop / 27 * 2 + 9
        Else
            intTop = intTop / 27 * 2
        End If

        'Add line to set the Location Property
        PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")


        intLeft = ctlFormBar.Width / 27 * 2
        intTop = ctlFormBar.Height / 27 * 2

        ' *** Size
        PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")

        'The Name is the same as mstrObjName - do not call the "name" method on this control

        ' *** TabIndex
        PrintLine(3, "    Me." & mstrObjName & ".TabIndex      = " & ctlFormBar.TabIndex)

        ' *** TabStop
        PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(ctlFormBar.TabStop = True, "True", "False"))

        ' *** Visible
        PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(ctlFormBar.Visible = True, "True", "False"))

    End Sub

    ''' <summary>
    ''' Short holds at most 32767, so scaled values above that cannot be stored in intLeft or
    ''' intTop.
    ''' </summary>
    Sub PrintCheckBoxProps(ByRef mctlCurr As Object)
        ' *** Purpose:     Prints the CheckBox control's Properties
        ' ***              along with the appropriate Declarations.
        Dim intLeft, intTop As Short
        Dim ctlChkBox As Object

        Err.Clear()

        On Error Resume Next

        ' Print declaration.
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        ctlChkBox = mctlCurr

        'Properties for the check box control.
        ' *** Enabled
        PrintLine(3, "    Me." & mstrObjName & ".Enabled       = " & IIf(ctlChkBox.Enabled = True, "True", "False"))

        ' *** ControlSource
        mstrObjProp = IIf(Len(Trim(ctlChkBox.Tag)) <> 0, CheckObjProp(ctlChkBox.Tag), ctlChkBox.Tag)
        PrintLine(3, "    Me." & mstrObjName & ".Tag           = """ & mstrObjProp & """")

        intLeft = GetControlLeft(mctlCurr)

        'Fudge factor to fix the size
        intLeft = intLeft / 27 * 2
        ' Reports and forms measure the top from different sections.
        If mblnIsReport Then
            intTop = GetReportSection(mctlCurr)
        Else
            intTop = GetFormSection(mctlCurr)
        End If

        ' The direct parent is tested before the grandparent, so a control sitting straight on a
        ' page gets -18, not +9.
        If ctlChkBox.Parent.GetType.Name = "FormClass" Then
            intTop = intTop / 27 * 2
        ElseIf ctlChkBox.parent.GetType.Name = "OptionGroupClass" Then
            ' Compensate for the option group's offset.
            If intTop > 0 Then intTop = intTop / 27 * 2 + 9
        ElseIf ctlChkBox.Parent.GetType.Name = "PageClass" Then
            intTop = intTop / 27 * 2 - 18
        ElseIf ctlChkBox.Parent.Parent.GetType.Name = "OptionGroupClass" _
             Or ctlChkBox.Parent.Parent.GetType.Name = "PageClass" Then
            ' Err is nonzero here if any earlier statement in this method failed, including the
            ' Parent.Parent lookup, and then the plain scaling without +9 is used.
            If Err.Number = 0 Then
                ' Offset the OGs top for text.
                If intTop > 0 Then intTop = intTop / 27 * 2 + 9
            Else
                intTop = intTop / 27 * 2
            End If
        Else
            intTop = intTop / 27 * 2
        End If

        'Add line to set the Location Property
        PrintLine(3, "    Me." & mstrObjName & ".Location       =  New System.Drawing.Point(" & intLeft & "," & intTop & ")")

        ' *** Reset the variables to the proper values
        intLeft = ctlChkBox.Width / 27 * 2
        intTop = ctlChkBox.Height / 27 * 2

        'The Name is the same as mstrobjName - do not call the "name" method on this control
        PrintLine(3, "    Me." & mstrObjName & ".Name       = """ & mstrObjName & """")

        ' *** Size
        PrintLine(3, "    Me." & mstrObjName & ".Size       =  New System.Drawing.Size(" & intLeft & "," & intTop & ")")

        ' Controls inside a frame get no TabIndex or TabStop line.
        If mblnInFrameCtl = False Then
            ' *** TabIndex
            PrintLine(3, "    Me." & mstrObjName & ".TabIndex       = " & ctlChkBox.TabIndex)
        End If

        If mblnInFrameCtl = False Then
            ' *** TabStop
            PrintLine(3, "    Me." & mstrObjName & ".TabStop       = " & IIf(ctlChkBox.TabStop = True, "True", "False"))
        End If

        ' *** Visible
        PrintLine(3, "    Me." & mstrObjName & ".Visible       = " & IIf(ctlChkBox.Visible = True, "True", "False"))

    End Sub

    Sub PrintComboBoxProps(ByRef mctlCurr As Object)
        ' *** Purpose:     Prints the ComboBox control's Properties
        ' ***              along with the appropriate Declarations.

        Dim intLeft, intTop As Integer
        Dim ctlCmbBox As Object

        intTop = 0
        intLeft = 0

        Err.Clear()

        On Error Resume Next

        ' Print declaration.
        PrintLine(3, "'")
        PrintLine(3, "'" & mstrObjName & "")
        PrintLine(3, "'")

        ctlCmbBox = mctlCurr

        ' *** BackColor
        If ctlCmbBox.BackStyle = 0 Then
            PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.SystemColors.Control")
        ElseIf ctlCmbBox.BackColor = &HFFFFFF And ctlCmbBox.BackStyle = 1 Then
            PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.Color.White")
        Else
            ' Any other colour is written as its raw numeric value for FromWin32 to convert.
            PrintLine(3, "    Me." & mstrObjName & ".BackColor = System.Drawing.ColorTranslator.FromWin32(" & ctlCmbBox.BackColor & ")")
        End If

        ' *** ForeColor
        PrintLine(3, "    Me." & mstrObjName & ".ForeColor = System.Drawing.ColorTranslator.FromWin32(" & ctlCmbBox.ForeColor & ")")

        ' *** Enabled
        PrintLine(3, "    Me." & mstrObjName & ".Enabled = " & IIf(ctlCmbBox.Enabled = True, "True", "False"))

        intLeft = GetControlLeft(mctlCurr)
        'Fudge factor to fix the size
        intLeft = intLeft / 27 * 2
        ' *** Location
        If mblnIsReport Then
            intTop = GetReportSection(mctlCurr)
        Else
            intTop = GetFormSection(mctlCurr)
        End If
        If mblnInTabCtl = True Then
            'first verify page number for page offset
            intTop = intTop / 27 * 2 - 18
        ElseIf mblnInFrameCtl = True Then
            'adjust to frame
            intTop = intTop / 27 * 2 + 9
        Else
            intTop = intTop / 27 * 2
        End If

        'The Name is the same as mstrObjName - do not call the "name" method on this control
        PrintLine(3, "    Me." & mstrObjName & ".Name = """ & mstrObjName & """")

        'Add line to set the Location Property
        PrintLine(3, "    Me." & mstrObjName & ".Location  = New System.Drawing.Point(" & intLeft & "," & intTop & ")")

        intLeft = ctlCmbBox.Width / 27 * 2
        ' Height is divided by 27 only, with no *2; for example, 270 gives 10, where the width
        ' scaling would give 20.
        intTop = ctlCmbBox.Height / 27

        ' *** Size
        PrintLine(3, "    Me." & mstrObjName & ".Size = New System.Drawing.Size(" & intLeft & "," & intTop & ")")

        ' *** TabIndex
        PrintLine(3, "    Me." & mstrObjName & ".TabIndex = " & ctlCmbBox.TabIndex)

        ' *** TabStop
        PrintLine(3, "    Me." & mstrObjName & ".TabStop = " & IIf(ctlCmbBox.TabStop = True, "True", "False"))

        ' *** ControlSource
        mstrObjProp = IIf(Len(Trim(ctlCmbBox.Tag)) <> 0, CheckObjProp(ctlCmbBox.Tag), ctlCmbBox.Tag)
        PrintLine(3, "    Me." & mstrObjName & ".Tag = """ & mstrObjProp & """")

        ' *** Visible
        PrintLine(3, "    Me." & mstrObjName & ".Visible = " & IIf(ctlCmbBox.Visible = True, "True", "False"))

    End Sub


End Class
