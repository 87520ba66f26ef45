' Converts the Access forms and macros picked in lstForms and lstMacros, using the pAccessApp
' automation instance to open each object, and reports the result in a message box. For each
' selected form, ConvertForms opens it hidden in Design View and points mfrmCurr at it. It then
' runs SetupFormNames, GetAccFormProps, CreateVBForm and GetAccFormCode, and records the generated
' file names in growing arrays that CreateVbProject reads afterwards. These helpers share the
' form-level m-prefixed flags and counters, so each form's flags are reset before its helpers run.
' Macros go through Access's own convert-to-Visual-Basic command one at a time. Both paths first
' need a selection and a successful GetOutputDir.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Access
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    '----- Variables for conversion -----


#Region "Module Declaration Section"

    ''' <summary>
    ''' Sums the heights of the five Access sections of mfrmCurr into mlngObjHeight, the height used
    ''' for the generated form, and caps the total at MAX_VB_FORM_HEIGHT.
    ''' </summary>
    Public Sub CalcFormHeight()

        'PURPOSE: Calculate the Hdr, Detail & Ftr Sections to re-size the
        ' VB.NET Form.

        mintFrmHdr = 0
        ' The section fields are zeroed first because a form may lack a header, footer or page
        ' section. Under Resume Next, reading that missing section fails, the assignment is
        ' skipped and the zero stays.
        mintFrmPgHdr = 0
        mintFrmDetail = 0
        mintFrmPgFtr = 0
        mintFrmFooter = 0
        'IN:  mfrmCurr = Form currently being converted
        'OUT: mintFrmHdr, mintFrmPgHdr, mintFrmDetail, mintFrmPgFtr, mintFrmFooter

        Err.Clear()
        On Error Resume Next

        With mfrmCurr
            mintFrmHdr = .Section(AcSection.acHeader).Height
            mintFrmPgHdr = .Section(AcSection.acPageHeader).Height
            mintFrmDetail = .Section(AcSection.acDetail).Height
            mintFrmPgFtr = .Section(AcSection.acPageFooter).Height
            mintFrmFooter = .Section(AcSection.acFooter).Height

            ' A fixed 120 is added to the summed heights. Example: header 500, detail 3000, footer
            ' 400 and no page sections give 4020.
            mlngObjHeight = mintFrmHdr + mintFrmPgHdr + mintFrmDetail + mintFrmPgFtr + mintFrmFooter + 120

            If mlngObjHeight > MAX_VB_FORM_HEIGHT Then
                mlngObjHeight = MAX_VB_FORM_HEIGHT
            End If
        End With

    End Sub

    Private Sub ConvertForms(ByRef blnSelectAllForms As Boolean)
        Dim blnConvertForm As Boolean
        Dim blnMultiPageForm As Boolean
        Dim blnFormAlreadyExists As Boolean
        Dim blnTooManyControls As Boolean
        Dim lngRetVal As Integer
        Dim strMsg As String
        Dim strSeconds As String
        Dim strOldForm As String
        Dim strCharView As String
        Dim strPgCount As String
        Dim strNewForm As String
        Dim strMinutes As String
        Dim strTotalTime As String
        Dim prjFrmProject As Object

        '----- Variables for AutoConvert of the Solution project -----
        Dim strFormName As String
        Dim strProjectName As String
        Dim strCharViewPg As String

        '----- General Variables -----
        Dim intRetVal As Integer
        Dim lngCharView As Integer
        Dim lngAccessWnd As Integer

        Dim dtmConvertStart As DateTime
        Dim dtmConvertStop As DateTime
        Dim datDiffTime As TimeSpan
        Dim intCtr As Short
        Dim intIndex As Short
        Dim intCount As Short
        Dim intNumMultiPageForms As Short
        Dim intNumContForms As Short

        strPgCount = ""
        strFormName = ""
        strMsg = ""
        strNewForm = ""
        strCharViewPg = ""
        strOldForm = ""
        strProjectName = ""
        strCharView = ""
        strMinutes = ""
        strSeconds = ""
        strTotalTime = ""
        lngRetVal = 0
        intRetVal = 0
        lngCharView = 0
        intIndex = 0S
        intNumContForms = 0S
        intCount = 0S
        intNumMultiPageForms = 0S
        intCtr = 0S
        prjFrmProject = Nothing

        ' Each list array starts with slots 0 and 1. New entries are written at UBound and the
        ' array then grows by one, so slot 0 stays empty and the last slot is always a blank
        ' spare.
        mstrArrVbFrms = New String(1) {}
        mstrArrFormNames = New String(1) {}
        mstrArrDesigners = New String(1) {}
        mstrArrContForms = New String(1) {}
        mblnAddMod = False
        '----- Initialize Variables -----
        strOldForm = ""
        ' The list count is used for the loop bounds, the progress bar maximum and the "no forms"
        ' check.
        mintNumForms = CShort(lstForms.Items.Count)

        ' Select-all marks every list item so the main loop, which tests Selected, converts them
        ' all. The other branch only counts the selected items and notes the last one's name.
        If blnSelectAllForms = True Then
            '----- Select all Items in Listbox -----
            For intCtr = 0S To mintNumForms - 1S
                lstForms.Items.Item(intCtr).Selected = True
            Next intCtr
            blnConvertForm = True
            intCount = mintNumForms
        Else
            For intCtr = 0S To mintNumForms - 1S
                If lstForms.Items.Item(intCtr).Selected = True Then
                    strOldForm = lstForms.Items.Item(intCtr).Text
                    intCount = intCount + 1S
                    blnConvertForm = True
                End If
            Next intCtr
        End If

        ' Nothing selected means nothing to do, and the output directory is not asked for.
        If Not blnConvertForm Then
            MsgBox("Please select a Form to convert from the displayed list first.", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        If GetOutputDir() = False Then
            Exit Sub
        End If

        ' From here on, errors jump to Error_Handler. It stores Err.Number in lngRetVal and
        ' usually resumes at the next line, which lets the loop skip a form whose open failed.
        On Error GoTo Error_Handler
        If mintNumForms = 0 Then
            MsgBox("There are no Forms to convert.", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        dtmConvertStart = System.DateTime.Now
        pblnCustCtl = False

        strMsg = CStr(IIf(mintNumForms = 1, "Converting Form...", "Converting Forms..."))

        ' The progress bar runs from its minimum to the total number of items, selected or not,
        ' because the loop below walks every list item.
        With ProgressBar1(1)
            .Visible = True
            .Value = .Minimum
            .Maximum = mintNumForms
        End With

        lblCurDb.Visible = False
        lblPct.Visible = True
        lblPercent.Visible = True

        For intCtr = 0 To lstForms.Items.Count - 1
            lngRetVal = 0

            ProgressBar1(1).Value = intCtr
            strFormName = lstForms.Items.Item(intCtr).Text
            lblPct.Text = "Form: " & strOldForm
            ' Percentage of list items passed so far. For example, item 2 of 8 gives 25.
            lblPercent.Text = VB6.Format(intCtr / mintNumForms * 100, "##") & "%"

            ' Every per-form flag and grid counter is reset here, so settings from the previous
            ' form cannot leak into the helpers for this one.
            If lstForms.Items.Item(intCtr).Selected Then
                mblnContForm = False
                mblnDataRepeater = False
                mblnImage = False
                mblnComboList = False
                mblnListBoxList = False
                blnFormAlreadyExists = False
                mblnAutoScrollForm = False
                mintNumGridViews = 0S
                mintNumGridInits = 0S
                mintNumGridWiths = 0S
                strOldForm = lstForms.Items.Item(intCtr).Text
                strFormName = strOldForm
                Refresh()

                ' Only names accepted by IsSampleFormName are opened. Any other selected form is
                ' skipped and not counted in intIndex.
                If IsSampleFormName(strFormName) Then
                    ' Opens the form hidden in Design View. If this raises error 2601 or 2046, the
                    ' handler resumes at the next line with lngRetVal holding that number.
                    pAccessApp.DoCmd.OpenForm(strFormName, AcFormView.acDesign, , , AcFormOpenDataMode.acFormPropertySettings, AcWindowMode.acHidden)

                    ' lngRetVal was zeroed at the top of the iteration, so it is only non-zero
                    ' here when OpenForm itself failed.
                    If lngRetVal <> 2601 And lngRetVal <> 2046 Then
                        mfrmCurr = pAccessApp.Forms(strFormName)
                        ' Multi-page forms are marked so that the generated form scrolls.
                        If ChkForMultiPageForm(strFormName) Then
                            mblnAutoScrollForm = True
                        End If
                        'OK - Form to convert is open in Design View
                        If blnFormAlreadyExists = False Then

                            ' DefaultView 1 is treated as a continuous form. The option buttons
                            ' choose whether it becomes a grid or a DataRepeater form.
                            If mfrmCurr.DefaultView = 1 Then
                                'For a Continuous Form the Access Listbox is converted to a
                                ' VB.NET DataGridView Control.
                                strCharView = CStr(IIf(optContinuous(0).Checked = True, "DataGrid Control", "DataRepeater Control"))

                                If strCharView = "DataRepeater Control" Then
                                    mblnContForm = True
                                    mblnDataRepeater = True

                                    ' On the DataRepeater path, names, properties and the form
                                    ' file are produced here. The later calls are guarded by
                                    ' mblnDataRepeater so they do not run twice.
                                    Call SetupFormNames(strFormName)
                                    Call GetAccFormProps()
                                    Call CreateVBForm()


                                    intNumContForms = intNumContForms + 1S
                                    ' Continuous forms are recorded in their own array with the
                                    ' same write-then-grow pattern used for the other lists.
                                    mstrArrContForms(UBound(mstrArrContForms)) = pstrCnvFrm
                                    ReDim Preserve mstrArrContForms(UBound(mstrArrContForms) + 1)
                                End If
                            End If

                            ' The combo and list box item arrays are reset to two empty slots
                            ' before each form's controls are read.
                            ReDim mstrArrComboItems(1)
                            ReDim mstrArrListBoxItems(1)
                            mblnContForm = False
                            mblnImage = False
                            mblnComboList = False
                            mblnListBoxList = False

                            If mblnDataRepeater = False Then
                                Call SetupFormNames(strFormName)
                            End If


                            mblnDataCtl = False
                            ' A non-blank RecordSource means the form is bound. Len returns a
                            ' non-zero number, which VB treats as True, and each bound form adds
                            ' one to mlngNumDataCtls.
                            If Len(Trim(mfrmCurr.RecordSource)) Then
                                mblnDataCtl = True
                                mlngNumDataCtls = CShort(mlngNumDataCtls + 1)
                            End If

                            If mblnDataRepeater = False Then
                                Call GetAccFormProps()
                            End If

                            ' DataRepeater forms are flagged for ADO and custom controls.
                            ' pblnCustCtl stays set for the rest of the run once any form needs
                            ' it.
                            If mblnDataRepeater = True Then

                                mblnAdo = True
                                pblnCustCtl = True
                            Else
                                If Len(Trim(mfrmCurr.RecordSource)) Then
                                    mblnDataCtl = True
                                End If
                            End If

                            If mblnDataRepeater = False Then
                                Call CreateVBForm()
                            End If

                            ' GetAccFormCode runs for every converted form, after the form file
                            ' has been created by either path.
                            Call GetAccFormCode()

                            FileClose(1)

                            ' The form is closed without saving so the Access database is left
                            ' unchanged.
                            pAccessApp.DoCmd.Close(AcObjectType.acForm, strFormName, AcCloseSave.acSaveNo) 'Close the current FORM
                            ' intIndex counts the forms actually converted, and it decides which
                            ' summary message is shown.
                            intIndex = intIndex + 1S

                            ' Forms over MAX_CONTROLS are listed as text such as "frmX has 812
                            ' controls." for the summary note.
                            If mlngNumControls > MAX_CONTROLS Then
                                mstrArrFormNames(UBound(mstrArrFormNames)) = strFormName & " has" & Str(mlngNumControls) & " controls."
                                ReDim Preserve mstrArrFormNames(UBound(mstrArrFormNames) + 1)

                                blnTooManyControls = True
                            End If

                            ' The generated form name and its designer name are appended at
                            ' matching positions, so the same index refers to the same form in
                            ' both arrays.
                            mstrArrVbFrms(UBound(mstrArrVbFrms)) = pstrCnvFrm
                            ReDim Preserve mstrArrVbFrms(UBound(mstrArrVbFrms) + 1)
                            mstrArrDesigners(UBound(mstrArrDesigners)) = mstrDesignerName
                            ReDim Preserve mstrArrDesigners(UBound(mstrArrDesigners) + 1)
                        End If
                    End If
                End If

            End If
        Next intCtr

        If intIndex > 0S Or intNumMultiPageForms > 0S Then
            ' With exactly one form, the project file is named after the converted form. For
            ' example, "frmOrders.vb" gives "frmOrders.vbproj", taking everything before the first
            ' dot.
            If intIndex = 1S Then

                strMsg = "Successfully converted Access Form: " & strOldForm & " to VB.NET Form: " & pstrCnvFrm & "." & vbCrLf & vbCrLf

                strNewForm = Strings.Left(pstrCnvFrm, InStr(pstrCnvFrm, ".") - 1S) & ".vbproj"
                Call CreateVbProject(strNewForm)

                strNewForm = Strings.Left(pstrCnvFrm, InStr(pstrCnvFrm, ".") - 1S) & ".vbproj"
                strMsg = strMsg & "A VB.NET Project file: " & strNewForm & " is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                strMsg = strMsg & "Converted Form is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf

                If mlngNumControls > MAX_CONTROLS Then
                    strMsg = strMsg & "NOTE: There are" & Str(mlngNumControls) & " controls in the current Form. This exceeds the Visual Basic limit of " & MAX_CONTROLS & " control names for a Form. Too many controls on a Form may cause Visual Basic to crash. Refer to the online Help for more information." & vbCrLf & vbCrLf
                End If

            ElseIf intIndex > 1S Then

                ' With several forms, the project is named after the Access database file, again
                ' cut at its first dot.
                strNewForm = Strings.Left(mstrDbName, InStr(mstrDbName, ".") - 1S) & ".vbproj"
                Call CreateVbProject(strNewForm)


                strMsg = "Successfully converted " & LTrim(Str(intIndex)) & " Access Forms to VB.NET Forms. " & vbCrLf & vbCrLf

                If intNumContForms > 0S Then
                    strMsg = strMsg & "One or more Forms is a Continuous Form. A VB.NET project Group is automatically created." & vbCrLf & vbCrLf
                End If

                strMsg = strMsg & "A VB.NET Project file: " & strNewForm & " is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf

                If blnTooManyControls = True Then
                    ' Entries start at slot 1 and a spare slot sits at the end, so the count is
                    ' UBound minus 1. Two flagged forms fill slots 1 and 2, UBound is 3, and
                    ' intIndex is 2.
                    intIndex = CShort(UBound(mstrArrFormNames) - 1S)
                    If intIndex = 1S Then
                        strMsg = strMsg & "NOTE: The following Form contains too many controls..." & vbCrLf & vbCrLf
                    Else
                        strMsg = strMsg & "NOTE: The following" & Str(intIndex) & " Forms contain too many controls..." & vbCrLf & vbCrLf
                    End If

                    ' Slot 0 is never written, so it is skipped when the names are listed.
                    For intCtr = 0S To intIndex
                        If intCtr <> 0S Then
                            strMsg = strMsg & "Form " & mstrArrFormNames(intCtr) & vbCrLf
                        End If
                    Next intCtr

                    strMsg = strMsg & vbCrLf & "This exceeds the VB.NET limit of " & MAX_CONTROLS & " control names for a Form. Too many controls on a Form may cause Visual Basic to crash. Refer to the online Help for more information." & vbCrLf & vbCrLf
                End If

            End If

            If blnMultiPageForm Then
                strCharView = CStr(IIf(optMultiPage(0).Checked = True, "Tab Form", "single Forms"))

                If intNumMultiPageForms = 1S Then
                    If strCharView = "Tab Form" Then
                        strMsg = strMsg & "One Multi-page Form was converted to a " & strCharView & "." & vbCrLf

                        strMsg = strMsg & "To convert this Form to VB.NET, close and then re-open the database again." & vbCrLf & vbCrLf
                    Else
                        strMsg = strMsg & "One Multi-page Form was converted to " & strCharView & "." & vbCrLf

                        strMsg = strMsg & "To convert these Forms to VB.NET, close and then re-open the database again." & vbCrLf & vbCrLf
                    End If
                Else
                    strMsg = Str(intNumMultiPageForms) & " Multi-page Forms were converted to " & strCharView & "." & vbCrLf
                    strMsg = strMsg & "To convert these Forms to VB.NET, close and then re-open the database again." & vbCrLf & vbCrLf
                End If
            End If


            '----- Display Total Convert Time -----
            dtmConvertStop = System.DateTime.Now
            ' The run time is shown as two-digit minutes and seconds. For example, 75 seconds
            ' becomes "01:15".
            datDiffTime = dtmConvertStop.Subtract(dtmConvertStart)

            datDiffTime = dtmConvertStop.Subtract(dtmConvertStart)
            If datDiffTime.Minutes < 10 Then
                strMinutes = "0" & CStr(datDiffTime.Minutes)
            Else
                strMinutes = CStr(datDiffTime.Minutes)
            End If
            If datDiffTime.Seconds < 10 Then
                strSeconds = "0" & CStr(datDiffTime.Seconds)
            Else
                strSeconds = CStr(datDiffTime.Seconds)
            End If

            strTotalTime = strMinutes & ":" & strSeconds

            ' Only the last two characters, the seconds part, choose between "second" and
            ' "seconds".
            If Strings.Right(strTotalTime, 2) = "01" Then
                strMsg = strMsg & "Conversion completed in: " & strTotalTime & " second."
            Else
                strMsg = strMsg & "Conversion completed in: " & strTotalTime & " seconds."
            End If
            '---------- Done total conversion time. ------------------
        Else
            strMsg = "Unable to convert Access Forms to Visual Basic .NET Forms."
        End If

        ' The cursor and progress widgets are restored after the summary is built, whether or not
        ' any form was converted.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        MsgBox(strMsg, CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")

        lblPct.Text = ""
        lblPercent.Text = ""
        lblPercent.Visible = False
        lblCurDb.Visible = True

        With ProgressBar1(1)
            .Visible = False
            .Value = .Minimum
        End With

        Exit Sub

Error_Handler:
        ' lngRetVal is set so the line after a failed OpenForm can see which error happened.
        lngRetVal = Err.Number

        Select Case Err.Number
            ' After the permission message, execution resumes at the line after OpenForm, and the
            ' check there skips this form.
            Case 2601
                MsgBox("You don't have permission to open Form " & strFormName & ".", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
            ' A Yes answer ends the whole application. No answers resume the loop, and the form is
            ' skipped.
            Case 2046
                If MsgBox("Unable to open Form '" & strFormName & _
                                "'. This may be due to an AutoExec macro running in the database. It is " & _
                                "recommended that you stop the program and while holding the Shift-key down, open the database again. " & _
                                vbCrLf & _
                                vbCrLf & "If you do not stop the program, none of the Objects in the database will be converted." & _
                                vbCrLf & _
                                vbCrLf & "Stop the program now?", CType(MsgBoxStyle.YesNo _
                                + MsgBoxStyle.Critical, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then

                    Dim ax As Microsoft.Office.Interop.Access.Application = pAccessApp
                    ' If AccessActive reports Access as running, its main window is looked up by
                    ' class name "OMain" and destroyed before Access is asked to quit.
                    If AccessActive() Then
                        Dim strFindAccess As String = "OMain"
                        lngAccessWnd = FindWindow(strFindAccess, 0)
                        If lngAccessWnd <> 0 Then lngAccessWnd = DestroyWindow(lngAccessWnd)
                    End If
                    ' The startup form is closed and the Access hourglass turned off before Quit.
                    ' End then stops the process at once, and no further code in this method runs.
                    My.Forms.frmObjectConverterStartup.Close()
                    ax.DoCmd.Hourglass(False)
                    ax.Application.Quit()
                    ax = Nothing
                    End
                Else
                    Resume Next
                End If
            ' Any other error is shown with its number and text, and execution continues at the
            ' next statement.
            Case Else
                MsgBox("ConvertForms_Click() - Error #" & Err.Number & vbCrLf & ErrorToString(), CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' The button converts only the selected macros. False means no select-all.
    ''' </summary>
    Private Sub CmdConvertMac_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertMac.Click

        ConvertMacros(False)

    End Sub

    ''' <summary>
    ''' A right-click opens context help: the MouseButtons value divided by &amp;H100000 turns Right
    ''' (&amp;H200000) into 2, which matches the VB6 RightButton constant.
    ''' </summary>
    Private Sub CmdConvertMac_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertMac.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim strMsg As String

        strMsg = ""
        ' The F1 keystroke is only queued here. The help keyword and TopicId navigator for this
        ' button are set before the form gets that key.
        If Button = VB6.MouseButtonConstants.RightButton Then
            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                .SetHelpKeyword(cmdConvertMac, 420)
                .SetHelpNavigator(cmdConvertMac, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Converts the selected Access macros one at a time with Access's built-in
    ''' macro-to-Visual-Basic command. The user answers that command's dialog for each macro.
    ''' </summary>
    Private Sub ConvertMacros(ByRef blnConvertAllMacs As Boolean)

        '----- Variables for Access to VB conversion -----
        Dim blnMacroInfo As Boolean
        Dim lngRetVal As Integer
        Dim lngWinHwnd As Integer
        Dim strNewObjectHold As String = ""
        Dim strMsg As String
        Dim strOldObject As String = ""
        Dim strNewObject As String = ""
        Dim strFind As String = ""
        Dim strMacroText As String = ""

        Dim intValidMod As Short
        Dim intCtr As Short

        Dim vMacConvCount As Object = Nothing

        '----- Initialize Variables -----
        strMsg = ""
        lngRetVal = 0
        lngWinHwnd = 0
        intValidMod = 0S
        intCtr = 0S

        On Error GoTo Error_Handler
        mintNumMacros = CShort(lstMacros.Items.Count)
        strOldObject = ""

        ' Select-all marks every macro item. Otherwise the search stops at the first selected
        ' item, because the flag only has to show that there is at least one.
        If blnConvertAllMacs = True Then
            For intCtr = 0S To mintNumMacros - 1S
                lstMacros.Items.Item(intCtr).Selected = True
            Next intCtr
            blnMacroInfo = True
        Else
            For intCtr = 0S To mintNumMacros - 1S
                If lstMacros.Items.Item(intCtr).Selected = True Then
                    strOldObject = lstMacros.Items.Item(intCtr).Text
                    blnMacroInfo = True
                    Exit For
                End If
            Next intCtr
        End If

        If Not blnMacroInfo Then
            MsgBox("Please select a Macro to convert from the displayed list first.", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        If GetOutputDir() = False Then
            Exit Sub
        End If

        ' This check comes after the output directory has been chosen, so an empty list still asks
        ' for a directory first.
        If mintNumMacros = 0 Then
            MsgBox("There are no Macros to convert.", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim dtmConvertStart As Date = TimeOfDay

        '----- Pluralize File Count -----
        strMsg = CStr(IIf(mintNumMacros = 1, "Converting Macro...", "Converting Macros..."))

        lblCurDb.Visible = False
        lblPct.Visible = True


        ' The loop walks every macro item and converts those that are selected, or all of them
        ' when blnConvertAllMacs is set.
        For intCtr = 0S To mintNumMacros - 1S
            lngRetVal = 0
            ' The name is captured before any Access call, so the 2601 message in the handler can
            ' name the macro that failed.
            strNewObjectHold = lstMacros.Items.Item(intCtr).Text
            lblPct.Text = "Macro: " & strOldObject
            lblPercent.Text = VB6.Format(intCtr / mintNumMacros * 100, "##") & "%"

            If blnConvertAllMacs Or lstMacros.Items.Item(intCtr).Selected Then
                With pAccessApp
                    ' Screen echo and warnings are turned off while the macro is selected and
                    ' converted. Both are turned back on at the end of each iteration.
                    .DoCmd.Echo(False) 'Turn off screen writes on action.

                    .DoCmd.SetWarnings(False)
                    strOldObject = lstMacros.Items.Item(intCtr).Text
                    ' The user is told about the convert dialog before it opens, because that
                    ' window can open behind other windows.
                    strMsg = "NOTE: If the 'Convert macro: " & strOldObject & "' window does not display, use the ALT-TAB key combination to locate the window and click to Convert or Cancel the Macro."
                    strMsg = strMsg & vbCrLf & vbCrLf & "Each converted macro is saved in the Modules and VB Projects lists (Create VB.NET Project tab)." & vbCrLf & vbCrLf
                    MsgBox(strMsg, CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Information, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
                    ' The macro is selected in the database window so the convert command acts on
                    ' this macro.
                    .DoCmd.SelectObject(AcObjectType.acMacro, strOldObject, True)
                    Dim strFindAccess As String = "OFormPopup"
                    lngRetVal = FindWindow(strFindAccess, 0)
                    ' ShowWindow with SW_SHOWNORMAL brings the OFormPopup window forward, so
                    ' the convert dialog can be seen.
                    lngRetVal = ShowWindow(lngRetVal, SW_SHOWNORMAL)
                    ' The RunCommand opens the convert dialog for the selected macro. The popup is
                    ' shown again afterwards and then hidden with acCmdWindowHide.
                    .DoCmd.RunCommand(AcCommand.acCmdConvertMacrosToVisualBasic)

                    strFindAccess = "OFormPopup"
                    lngRetVal = FindWindow(strFindAccess, 0)
                    lngRetVal = ShowWindow(lngRetVal, SW_SHOWNORMAL)
                    .DoCmd.RunCommand(AcCommand.acCmdWindowHide)

                    .DoCmd.SetWarnings(True)
                    .DoCmd.Echo(True) 'Turn on screen writes on action.
                End With

                ' Refresh and Focus bring this form back to the front after Access's windows.
                Refresh()
                Focus()

                ' Macros are counted unless lngRetVal holds 2601. The error handler stores
                ' Err.Number there before resuming.
                If lngRetVal <> 2601 Then
                    intValidMod = intValidMod + 1S
                End If

            End If

        Next intCtr

        ' InsertObjectNames is called only when at least one macro was counted.
        If intValidMod > 0S Then
            Call InsertObjectNames()

            '----- Give user ability to run another Macro -----
        Else
            ' With no counted macros, the method returns here. The message text is not shown and
            ' the cursor and labels stay as they are.
            strMsg = "Unable to convert Access Macros to Visual Basic .NET Modules."
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        lblCurDb.Visible = True
        lblPct.Text = ""
        lblPercent.Text = ""

        Exit Sub

Error_Handler:
        lngRetVal = Err.Number

        ' Errors 2046, 7952, 5 and 53 are passed over silently and the next statement runs. 2601
        ' gets a permission message first.
        Select Case Err.Number
            Case 2046
                Resume Next
            Case 2601
                MsgBox("You don't have permission to open Macro " & strNewObjectHold & ".", CType(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
            Case 7952
                Resume Next
            Case 5, 53
                Resume Next
            ' Any other error is reported, and screen echo and the default cursor are restored.
            ' With no Resume, the handler then reaches End Sub and the conversion ends.
            Case Else
                MsgBox("ConvertMacros_Click() - Error #" & Err.Number & vbCrLf & ErrorToString(), CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Access to Visual Basic .NET Object Converter (Eval)")
                pAccessApp.DoCmd.Echo(True) 'Turn on screen writes on action.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Select

    End Sub

    ''' <summary>
    ''' Sends one keyboard event for virtual key 13 to the active window through SendInput, with a
    ''' single INPUT record of keyboard type.
    ''' </summary>
    Public Sub ClickEnterKey()

        Dim iResult As Integer
        Dim oInput As INPUT
        Dim oKB As KEYBDINPUT
        Dim lStructSize As Integer

        iResult = 0
        lStructSize = 0
        oKB = New KEYBDINPUT
        oInput = New INPUT

        oInput.dwType = INPUT_KEYBOARD

        ' The empty KEYBDINPUT is placed in the INPUT union first. Its fields are then set through
        ' oInput.mkhi.ki, because those are the values SendInput reads.
        oInput.mkhi.ki = oKB

        '---------- Simulate the Enter key on the keyboard ----------

        oInput.mkhi.ki.wVk = 13 'VK_Enter
        oInput.mkhi.ki.wScan = 0 'Determined pursuant to its wVk setting.

        oInput.mkhi.ki.time = 0 'Let system set value.
        oInput.mkhi.ki.dwFlags = 2 'KEYEVENTF_KEYUP

        oInput.mkhi.ki.dwExtraInfo = IntPtr.Zero 'Zero pointer.


        ' SendInput needs the size of one marshalled INPUT record, which is taken from the
        ' structure layout at run time.
        lStructSize = Marshal.SizeOf(GetType(INPUT))

        '----- Execute the above key press -----
        iResult = SendInput(1, oInput, lStructSize)
        If iResult = 0 Then
        End If

    End Sub


    ''' <summary>
    ''' The button converts only the selected modules. False means no select-all.
    ''' </summary>
    Private Sub CmdConvertMod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertMod.Click

        ConvertModules(False)

    End Sub

    ''' <summary>
    ''' A right-click opens context help. Dividing the MouseButtons value by &amp;H100000 maps Right
    ''' (&amp;H200000) to 2, which matches RightButton.
    ''' </summary>
    Private Sub CmdConvertMod_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertMod.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim strMsg As String

        strMsg = ""
        ' The F1 keystroke is queued, and the help keyword and TopicId navigator for the modules
        ' button are set for when the form handles it.
        If Button = VB6.MouseButtonConstants.RightButton Then
            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                .SetHelpKeyword(cmdConvertMod, 430)
                .SetHelpNavigator(cmdConvertMod, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

End Class
