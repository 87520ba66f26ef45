Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form
    ' ==============================================================================
    '   Module:         frmObjectConverter (code)
    '
    '   Level:          Application Specific Layer.
    '
    '   Version:        1.0
    '
    '   Description:    frmObjectConverter contains the form control and module
    ' functions and events responsible for locating Access Modules in a
    ' target Access application, then converting those objects to equivalent
    ' Visual Basic equivalents in the appropriate Visual Basic file type
    ' (.frm, .cls, or .bas).
    '
    ' The Visual Basic objects are copied to a target directory.
    ' The resulting Visual Basic modules must be manually imported
    ' into a Visual Basic .NET application as appropriate, as they must
    ' be manually checked for Visual Basic .NET compatibility as the were
    ' brought in from VB6.
    '
    ' ==============================================================================

    ' ==============================================================================
    '
    '   Description: ConvertModules() calls GetOutputDir() to acquire the name of
    ' the target directory for storing the converted Visual Basic module, 
    ' then for each selected Module in the current Access application:
    '
    ' 1) Calls Docmd.OpenModule to open an Access Module in the 
    ' module window.
    '
    ' 2) Calls GetAccModuleCode() when the Module contains code.
    '
    ' ==============================================================================
    Private Sub ConvertModules(ByRef blnSelectAllMods As Boolean)
        ' Starts False and is set True only when at least one list item is, or is made, selected.
        Dim blnSelectedMod As Boolean

        Dim dtfConvFinishTime As DateTime
        Dim dtfTimeConversion As TimeSpan
        Dim dtfConvStartTime As DateTime

        Dim lngResults As Integer
        Dim NdxCtr, intObjectCount As Short
        Dim strCurMod As String
        Dim strModuleName As String
        Dim strStatusText As String
        Dim strTimeConversion As String
        Dim strTimeMin As String
        Dim strTimeSec As String

        strCurMod = ""
        strModuleName = ""
        strStatusText = ""
        strTimeConversion = ""
        strTimeMin = ""
        strTimeSec = ""

        lngResults = 0
        NdxCtr = 0
        intObjectCount = 0

        ' =========================================================================
        ' Depending on which menu option the user selected, blnSelectAllMods() 
        ' will be true and all Modules will be selected for conversion 
        ' to the list control; otherwise, if false, the items in the 
        ' list control that were specifically selected by the user 
        ' will be converted.
        ' =========================================================================

        mintNumMods = lstModules.Items.Count

        ' The conversion loop converts only selected items, so "select all" works by marking every
        ' list item selected.
        If blnSelectAllMods Then
            For NdxCtr = 0 To mintNumMods - 1
                lstModules.Items.Item((NdxCtr)).Selected = True
            Next
            blnSelectedMod = True
        Else
            ' Stops at the first selected item, since this pass only has to prove that something
            ' is selected.
            For NdxCtr = 0 To mintNumMods - 1
                If lstModules.Items.Item((NdxCtr)).Selected Then
                    strModuleName = lstModules.Items.Item((NdxCtr)).Text
                    blnSelectedMod = True
                    Exit For
                End If
            Next
        End If

        ' Returns before the output folder is requested, so nothing is opened in Access.
        If blnSelectedMod = False Then
            MsgBox("Please select a Module to convert from the displayed list first.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        ' If no output folder is chosen, nothing has been opened yet, so leaving here needs no
        ' cleanup.
        If GetOutputDir() = False Then
            Exit Sub
        End If

        ' Errors raised from here on go to ErrorHandler, which always resumes at the statement
        ' after the failing one.
        On Error GoTo ErrorHandler

        ' =========================================================================
        ' Is there at least one Module?
        ' =========================================================================
        If mintNumMods = 0 Then
            MsgBox("There are no Modules to convert.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        Else

            ' =========================================================================
            ' Enable hourglass cursor.
            ' =========================================================================
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' =========================================================================
            ' Get start time.
            ' =========================================================================
            dtfConvStartTime = Date.Now

            ' =========================================================================
            ' Update screen with Access and Visual Basic items to convert.
            ' =========================================================================

            ' Update screen with Modules.
            strStatusText = IIf(mintNumMods = 1, "Converting Module...", "Converting Modules...")

            ' =========================================================================
            ' Enable ProgressBar so users can see conversion process.
            ' =========================================================================

            With ProgressBar1(4)
                ' The bar runs from Minimum up to the module count, and each pass sets it to the
                ' loop index, so with 4 modules it shows 0 to 3.
                .Visible = True
                .Value = .Minimum
                .Maximum = mintNumMods
            End With
            lblCurDb.Visible = False               ' Hide Current DB progress status.
            lblPct.Visible = True
            lblPercent.Visible = True

            ' =========================================================================
            ' Convert Modules.
            ' =========================================================================
            For NdxCtr = 0 To mintNumMods - 1

                ' Cleared so that an error code left by the previous module cannot cause this one
                ' to be skipped.
                lngResults = 0
                ProgressBar1(4).Value = NdxCtr
                strCurMod = lstModules.Items.Item((NdxCtr)).Text

                ' Update progress indicator
                lblPct.Text = "Module: " & strModuleName
                ' Shows the share of modules started, not finished: with 4 modules, index 2 gives
                ' 2 / 4 * 100 = "50%".
                lblPercent.Text = VB6.Format(NdxCtr / mintNumMods * 100, "##") & "%"

                ' Convert each selected Module.
                If lstModules.Items.Item((NdxCtr)).Selected Then
                    strModuleName = lstModules.Items.Item(NdxCtr).Text
                    Me.Refresh()
                    ' Convert each .Item().Text to VB Module.
                    With pAccessApp
                        ' Screen updating is turned off while the module window opens and turned
                        ' back on right after.
                        .DoCmd.Echo(False)
                        .DoCmd.OpenModule(strCurMod)
                        .DoCmd.Echo(True)
                    End With
                    ' If OpenModule failed, the handler stored the error number in lngResults and
                    ' resumed here, so modules that failed with 2601 or 7961 are skipped.
                    If lngResults <> 2601 And lngResults <> 7961 Then
                        SetupModNames(strModuleName)
                        ' Error if cannot access Module property Count -- which holds number of lines.
                        If pAccessApp.Modules(strModuleName).CountOfLines > 0 Then
                            ' Only modules with at least one line are converted and counted, so
                            ' empty modules add nothing to the total.
                            GetAccModuleCode()

                            ' =========================================================================
                            ' Increment converted objects counter.
                            ' =========================================================================
                            intObjectCount = intObjectCount + 1
                        End If
                    End If
                End If
            Next NdxCtr

            '  Update status bar.
            If intObjectCount > 0 Then
                If intObjectCount = 1 Then
                    strStatusText = "Successfully converted Access " & _
                                 "Module: " & strModuleName & " to Visual Basic .NET " & _
                                 "Module: " & pstrCnvMod & "." & vbCrLf & vbCrLf & _
                                 "Converted Module is saved in directory: " & _
                                  mstrVbDestDir & vbCrLf & vbCrLf
                Else
                    strStatusText = "Successfully converted " & _
                                  LTrim(Str(intObjectCount)) & _
                                  " Access Modules to Visual Basic .NET Modules. " & vbCrLf & vbCrLf
                    strStatusText = strStatusText & "Converted Modules are saved in directory: " & _
                                mstrVbDestDir & vbCrLf & vbCrLf
                End If

                dtfConvFinishTime = Date.Now

                dtfTimeConversion = dtfConvFinishTime.Subtract(dtfConvStartTime)

                '  Present completion status to user.
                dtfTimeConversion = dtfConvFinishTime.Subtract(dtfConvStartTime)

                ' Only the Minutes and Seconds components are used, each padded to two digits; 1
                ' minute 5 seconds gives "01:05" and whole hours are not shown.
                If dtfTimeConversion.Minutes < 10 Then
                    strTimeMin = "0" & dtfTimeConversion.Minutes
                Else
                    strTimeMin = dtfTimeConversion.Minutes
                End If

                If dtfTimeConversion.Seconds < 10 Then
                    strTimeSec = "0" & dtfTimeConversion.Seconds
                Else
                    strTimeSec = dtfTimeConversion.Seconds
                End If


                strTimeConversion = strTimeMin & ":" & strTimeSec

                ' Only the last two characters, the seconds, decide between "second" and
                ' "seconds".
                If VB.Right(strTimeConversion, 2) = "01" Then
                    strStatusText = strStatusText & "Conversion completed in: " & strTimeConversion & " second."
                Else
                    strStatusText = strStatusText & "Conversion completed in: " & strTimeConversion & " seconds."
                End If
                mblnAddMod = True
            Else
                strStatusText = "Unable to convert Access Modules to Visual Basic Modules."
            End If

            ' =========================================================================
            ' Disable hourglass cursor.
            ' =========================================================================
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' =========================================================================
            ' Close all windows opened and disable ProgressBar.
            ' =========================================================================
            With pAccessApp
                ' strCurMod is reassigned on every pass whether or not the item is selected, so it
                ' names the last module in the list.
                .DoCmd.Close(Access.AcObjectType.acModule, strCurMod, Access.AcCloseSave.acSaveNo)

                ' The following SendKeys call will cause the Code window to be 
                ' updated in Design view, thus not requiring the user
                ' to save the Module before it can be compiled.
                SendKeys.Send("%FC")
            End With
            ' Brings this form back in front of Access so the results message appears over it.
            lngResults = SetForegroundWindow(Me.Handle.ToInt32)


            ' =========================================================================
            '  Display results to user.
            ' =========================================================================
            MsgBox(strStatusText, MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")

            ' =========================================================================
            '  Clean up screen.
            ' =========================================================================
            lblCurDb.Visible = True
            lblPct.Text = ""                ' Clear progress indicator.
            lblPercent.Text = ""
            With ProgressBar1(4)
                .Visible = False
                .Value = .Minimum
            End With

        End If

        With pAccessApp
            ' Also runs when the list held no modules, closing whatever strCurMod names without
            ' saving.
            .DoCmd.Close(Access.AcObjectType.acModule, strCurMod, Access.AcCloseSave.acSaveNo)
        End With

        Me.Focus()

        Exit Sub

ErrorHandler:
        '=======================================================
        ' Handle any error that occurs during processing
        '=======================================================
        lngResults = Err.Number

        Select Case Err.Number
            Case 2601 'We don't have permissions to view the module
                MsgBox("You don't have permission to open Module " & strCurMod & ".", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
            ' Skipped without a message; execution continues after the failing statement.
            Case 7961
                Resume Next
            Case Else
                MsgBox("ConvertModules_Click() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
        End Select
    End Sub

    Private Sub CmdConvertObj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertObj.Click
        ConvertObjects(False)
    End Sub

    Private Sub CmdConvertObj_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertObj.MouseUp
        ' WinForms mouse buttons sit in the high bits: MouseButtons.Right is &H200000, and
        ' dividing by &H100000 gives 2, which equals VB6 RightButton.
        Dim Button As Short = eventArgs.Button \ &H100000
        ' Maps modifier keys to VB6 shift flags: Shift &H10000 gives 1, Control &H20000 gives 2,
        ' Alt &H40000 gives 4.
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim strMsg As String = ""

        ' A right-click opens help for this button, using keyword 440 as the topic ID.
        If Button = VB6.MouseButtonConstants.RightButton Then
            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                .SetHelpKeyword(Me.cmdConvertObj, 440)
                .SetHelpNavigator(Me.cmdConvertObj, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub
End Class
