' Converts the Access reports selected in lstReports into Visual Basic report files, and lets the
' user set the two DLL directories the conversion asks for. ConvertReports0 opens each selected
' report in design view through the shared pAccessApp automation object. It then passes the report
' to the designer and code-writing helpers through mrptCurr, records each output name taken from
' pstrCnvFrm, and finally builds a project file and a timing message. The DLL directories are kept
' in mstrDEPath and mstrADOPath. When either is empty, the user chooses between a fixed default
' folder and the file dialog in cmdFindPath_Click. The remaining handlers preview a selected form
' and show help on a right click.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the report being converted. It is assigned from pAccessApp.Reports just before
    ''' SetupDesignerName and the Get... helpers run for that report.
    ''' </summary>
    Private mrptCurr As Report
    ''' <summary>
    ''' Names of the converted outputs. Each name is written at the current upper bound and the
    ''' array is then grown by one. Index 0 therefore stays empty and the top slot is always blank.
    ''' After two conversions the names are in 1 and 2, and index 3 is empty.
    ''' </summary>
    Private mstrArrVbRpts() As String

    Public WithEvents lstForms As System.Windows.Forms.ListView
    Public WithEvents lstReports As System.Windows.Forms.ListView
    Friend WithEvents opnFileDlg As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' When blnConvertAllRpts is true, every list item is selected first so the loop below converts
    ''' all of them. Otherwise conversion starts only if at least one item is already selected.
    ''' </summary>
    Private Sub ConvertReports0(ByRef blnConvertAllRpts As Boolean)

        Dim blnStartConvert As Boolean
        Dim dtmStartTime As Date
        Dim intErrNum As Integer
        Dim strSelRptName As String
        Dim strMsg As String
        Dim strSeconds As String
        Dim strMinutes As String
        Dim strTime As String
        Dim strRptName As String
        Dim strVbProjectName As String
        Dim dtmEndTime As Date
        Dim tspTotalTime As TimeSpan
        Dim intNumConverted As Short
        Dim intLoop As Short

        strSelRptName = ""
        strRptName = ""
        strMsg = ""
        strVbProjectName = ""
        strSeconds = ""
        strMinutes = ""
        strTime = ""
        intErrNum = 0
        intNumConverted = 0
        intLoop = 0

        Dim obj As Object = Nothing

        ReDim mstrArrVbRpts(1)

        ' mintNumReports is a form-level count. It drives both selection loops, the conversion
        ' loop, the progress bar maximum and the percentage label.
        mintNumReports = lstReports.Items.Count

        ' Select all Reports if ConvertAll selected.
        If blnConvertAllRpts Then
            For intLoop = 0 To mintNumReports - 1
                lstReports.Items(intLoop).Selected = True
            Next
            blnStartConvert = True
        Else
            strSelRptName = ""
            ' Get Reports to Convert from Form's Listbox
            ' Highlighted list items.
            For intLoop = 0 To mintNumReports - 1
                ' This loop only detects whether anything is selected and stops at the first hit.
                ' The conversion loop later reads every selected item again.
                If lstReports.Items(intLoop).Selected Then
                    strSelRptName = lstReports.Items(intLoop).Text
                    blnStartConvert = True
                    Exit For
                End If
            Next
        End If

        If Not blnStartConvert Then
            MsgBox("Please select a Report to convert from the displayed list first.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        ' The method returns here, before the error handler is installed, if no output directory
        ' is obtained.
        If Not GetOutputDir Then
            Exit Sub
        End If

        ' From here on, errors jump to the handler, which resumes at the next statement. One
        ' failing report therefore does not end the loop.
        On Error GoTo ConvertReports_Click_Error

        ' Reached with zero only in the convert-all path. With an empty list nothing can be
        ' selected, so the earlier check has already exited.
        If mintNumReports = 0 Then
            MsgBox("There are no Reports to convert.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        Else

            If Len(mstrDEPath) = 0 Then
                If MsgBox("Locate the MSDERUN.DLL file for you?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then
                    FindDLLPaths(0)
                Else
                    ' Passing cmdFindPath.Item(0) as the sender makes GetIndex return 0, so the
                    ' dialog looks for msderun.dll. Item(1) below selects msado15.dll the same
                    ' way.
                    Call cmdFindPath_Click(cmdFindPath.Item(0), New System.EventArgs())
                End If
            End If

            If Len(mstrADOPath) = 0 Then
                If MsgBox("Locate the MSADAO15.DLL file for you?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then
                    FindDLLPaths(1)
                Else
                    Call cmdFindPath_Click(cmdFindPath.Item(1), New System.EventArgs())
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            dtmStartTime = VB.DateAndTime.TimeOfDay

            ' Stays true during the whole conversion and is cleared after the results are shown.
            mblnIsReport = True
            pblnCustCtl = False

            strMsg = IIf(mintNumReports = 1, "Converting Report...", "Converting Reports...")
            lblCurDb.Visible = False
            lblPct.Visible = True
            lblPercent.Visible = True

            ' Value is set to intLoop at the top of each pass, so it reaches at most
            ' mintNumReports - 1. With 4 reports the percentage label reads 25, 50 and 75 for the
            ' second, third and fourth passes.
            With ProgressBar1(2)
                .Visible = True
                .Value = .Minimum
                .Maximum = mintNumReports
            End With

            For intLoop = 0 To mintNumReports - 1

                ' Cleared on each pass so that a permission error from the previous report does
                ' not skip this one.
                intErrNum = 0
                ProgressBar1(2).Value = intLoop

                strRptName = lstReports.Items(intLoop).Text
                lblPct.Text = "Report: " & strRptName
                lblPercent.Text = VB6.Format(intLoop / mintNumReports * 100, "##") & "%"

                If lstReports.Items(intLoop).Selected Then

                    strSelRptName = lstReports.Items(intLoop).Text
                    Me.Refresh()

                    With pAccessApp
                        ' Screen updates and warnings are off only while the report opens in
                        ' design view and the Access window is minimized, then both are restored.
                        .DoCmd.Echo(False)
                        .DoCmd.SetWarnings(False)
                        ' Open report.
                        .DoCmd.OpenReport(strRptName, AcView.acViewDesign)

                        ' Hide Access window.
                        .DoCmd.Minimize()
                        .DoCmd.SetWarnings(True)
                        .DoCmd.Echo(True)
                    End With

                    ' If OpenReport raised error 2601, the handler stored that number in intErrNum
                    ' and resumed after the open call. This check then skips the conversion of
                    ' that report.
                    If intErrNum <> 2601 Then

                        ' Create main Report object.
                        mrptCurr = pAccessApp.Reports(strRptName)

                        ' Set Report name (and Form name).
                        Call SetupDesignerName(strRptName)

                        ' If GetDesignerReportProps returns false, the report is closed without
                        ' being counted or recorded.
                        If GetDesignerReportProps Then
                            ' Set Report name and Class name.
                            Call SetupFormNames(strRptName)

                            Call GetAccDataReportProps()

                            ' Read again after the loop, when exactly one report was converted, to
                            ' decide whether a project file is created.
                            pblnCustCtl = True
                            ' Write out Section code to file.
                            Call GetAccFormCode()
                            ' Closes file number 1 after the section code has been written.
                            FileClose(1)

                            ' Closed with acSaveNo, so opening the report in design view leaves
                            ' the database unchanged.
                            pAccessApp.DoCmd.Close(AcObjectType.acReport, strRptName, AcCloseSave.acSaveNo)
                            ' Increase # of successful Report conversions.
                            intNumConverted = intNumConverted + 1
                            ' Save VB Project name.
                            mstrArrVbRpts(UBound(mstrArrVbRpts, 1)) = pstrCnvFrm
                            ReDim Preserve mstrArrVbRpts(UBound(mstrArrVbRpts, 1) + 1)
                        Else
                            pAccessApp.DoCmd.Close(AcObjectType.acReport, strRptName, AcCloseSave.acSaveNo)
                        End If
                    End If
                End If
            Next

            If intNumConverted > 0 Then

                If intNumConverted = 1 Then

                    ' The project name is the output name up to its first dot, so "rptSales.vb"
                    ' becomes "rptSales.vbproj".
                    strVbProjectName = VB.Left(pstrCnvFrm, InStr(pstrCnvFrm, ".") - 1) & ".vbproj"
                    strMsg = "Successfully converted Access Report: " & strSelRptName & " to " & "Visual Basic Report: " & pstrCnvFrm & "." & vbCrLf & vbCrLf
                    If pblnCustCtl Then
                        strMsg = strMsg & "A Visual Basic Project file: " & strVbProjectName & " is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                        lblPct.Text = "Creating Visual Basic Project..."
                        Call CreateVbProject(strVbProjectName)
                    Else
                        strMsg = strMsg & "Converted Report is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                    End If
                Else
                    ' For several reports, the name comes from the database file name up to its
                    ' first dot, so "Orders.mdb" gives "OrdersReports.vbproj".
                    strVbProjectName = VB.Left(mstrDbName, InStr(mstrDbName, ".") - 1) & "Reports.vbproj"
                    strMsg = "Successfully converted " & LTrim(Str(intNumConverted)) & " Access Reports to " & "Visual Basic Reports. " & vbCrLf & vbCrLf & "A Visual Basic Project file: " & strVbProjectName & " is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                    lblPct.Text = "Creating Visual Basic Project..."
                    Call CreateVbProject(strVbProjectName)
                End If

                If mblnAttachErr Then
                    strMsg = strMsg & "NOTE: " & vbCrLf & "The current database tables are Attached to or pointing " & "to invalid source tables." & vbCrLf & vbCrLf & "The Reports may not have converted correctly." & vbCrLf & vbCrLf
                End If
                dtmEndTime = VB.DateAndTime.TimeOfDay
                ' Elapsed time between two TimeOfDay readings. Minutes and seconds are each padded
                ' to two digits, so 1 minute 5 seconds shows as "01:05"; hours are not shown.
                tspTotalTime = dtmEndTime.Subtract(dtmStartTime)
                tspTotalTime = dtmEndTime.Subtract(dtmStartTime)
                If tspTotalTime.Minutes < 10 Then
                    strMinutes = "0" & tspTotalTime.Minutes
                Else
                    strMinutes = tspTotalTime.Minutes
                End If

                If tspTotalTime.Seconds < 10 Then
                    strSeconds = "0" & tspTotalTime.Seconds
                Else
                    strSeconds = tspTotalTime.Seconds
                End If

                strTime = strMinutes & ":" & strSeconds

                If VB.Right(dtmEndTime, 2) = "01" Then
                    strMsg = strMsg & "Conversion completed in: " & strTime & " second."
                Else
                    strMsg = strMsg & "Conversion completed in: " & strTime & " seconds."
                End If
            Else
                strMsg = "Unable to convert Access Reports to Visual Basic Reports."
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            MsgBox(strMsg, MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            lblCurDb.Visible = True
            lblPct.Text = ""
            lblPercent.Text = ""

            With ProgressBar1(2)
                .Visible = False
                .Value = .Minimum
            End With
        End If

        mblnIsReport = False

        Exit Sub

' Error 2601 means no permission to open the report. Its message is shown and execution resumes
' after the failing open, where intErrNum makes the loop skip that report. Any other error is
' reported, the cursor is reset, and execution resumes at the next statement.
ConvertReports_Click_Error:
        intErrNum = Err.Number
        Select Case Err.Number
            Case 2601
                MsgBox("You don't have permission to open Report " & strRptName & ".", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
            Case Else
                MsgBox("ConvertReports_Click() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Select
        Resume Next

        mblnIsReport = False
    End Sub

    ''' <summary>
    ''' Index 0 of the control array targets msderun.dll and index 1 msado15.dll. The dialog is
    ''' preset to the usual folder and file name, and a chosen file with a different name is
    ''' rejected with a message.
    ''' </summary>
    Private Sub cmdFindPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindPath.Click

        Dim Index As Short = cmdFindPath.GetIndex(eventSender)

        Dim intFValid As Integer
        Dim intNumFailed As Integer
        Dim strFileName As String
        Dim strSelectedPath As String
        Dim strFindText As String

        strFileName = ""
        strSelectedPath = ""
        strFindText = ""

        On Error GoTo cmdFindPath_Click_Error

        With opnFileDlg
            .DefaultExt = "*.dll"
            .Title = "Locate System DLL Files"
            If Index = 0 Then
                .FileName = "msderun.dll"
            Else
                .FileName = "msado15.dll"
            End If
            .Filter = "System DLL Files (*.dll)|*.dll"
            If Index = 0 Then
                .InitialDirectory = "C:\Program Files\Common Files\Designer\"
            Else
                .InitialDirectory = "C:\Program Files\Common Files\SYSTEM\ADO\"
            End If
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            strSelectedPath = .FileName
            If Index = 0 Then
                strFileName = GetFileNameFromPath(.FileName)
                If strFileName <> "msderun.dll" Then
                    MsgBox("Please select the MSDERUN.DLL file.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
                    Exit Sub
                End If
            End If

            If Index = 1 Then
                strFileName = GetFileNameFromPath(.FileName)
                If strFileName <> "msado15.dll" Then
                    MsgBox("Please select the MSADO15.DLL file.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
                    Exit Sub
                End If

            End If
        End With

        ' An empty path or one containing a wildcard leaves the stored paths unchanged.
        If Len(strSelectedPath) = 0 Or InStr(strSelectedPath, "*") > 0 Then
            Exit Sub
        End If

        Select Case Index
            Case 0
                ' Only the folder of the chosen file is kept. The label shows the dialog's initial
                ' folder when GetDirPath returns an empty string.
                mstrDEPath = GetDirPath(strSelectedPath)
                If Len(mstrDEPath) Then
                    lblFindPath.Item(2).Text = mstrDEPath
                Else
                    lblFindPath.Item(2).Text = opnFileDlg.InitialDirectory
                End If
            Case 1
                mstrADOPath = GetDirPath(strSelectedPath)
                If Len(mstrADOPath) Then
                    lblFindPath.Item(3).Text = mstrADOPath
                Else
                    lblFindPath.Item(3).Text = opnFileDlg.InitialDirectory
                End If
        End Select

        Exit Sub

cmdFindPath_Click_Error:
        MsgBox("CmdFindPath() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next

    End Sub

    ''' <summary>
    ''' Sets the same paths and labels as cmdFindPath_Click, but from fixed default folders and
    ''' without opening a dialog.
    ''' </summary>
    Private Sub FindDLLPath(ByRef Index As Short)

        Dim intFValid As Integer
        Dim intNumFailed As Integer
        Dim strFileName As String
        Dim strSelectedPath As String
        Dim strFindText As String

        strFileName = ""
        strSelectedPath = ""
        strFindText = ""

        On Error GoTo FindDLLPath_Click_Error

        Select Case Index
            Case 0
                strSelectedPath = "C:\Program Files\Common Files\Designer\"
                mstrDEPath = GetDirPath(strSelectedPath)
                If Len(mstrDEPath) Then
                    lblFindPath.Item(2).Text = mstrDEPath
                Else
                    lblFindPath.Item(2).Text = opnFileDlg.InitialDirectory
                End If
            Case 1
                strSelectedPath = "C:\Program Files\Common Files\SYSTEM\ADO\"
                mstrADOPath = GetDirPath(strSelectedPath)
                If Len(mstrADOPath) Then
                    lblFindPath.Item(3).Text = mstrADOPath
                Else
                    lblFindPath.Item(3).Text = opnFileDlg.InitialDirectory
                End If
        End Select

        Exit Sub

FindDLLPath_Click_Error:
        MsgBox("FindDLLPath() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next

    End Sub

    ''' <summary>
    ''' Only the first selected form in lstForms is previewed.
    ''' </summary>
    Private Sub cmdObjProps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdObjProps.Click

        Dim strFormName As String
        Dim Index As Short

        strFormName = ""
        Index = 0

        For Index = 0 To lstForms.Items.Count - 1
            If lstForms.Items(Index).Selected Then
                ' Get selected Form.
                strFormName = lstForms.Items(Index).Text
                Call PreviewForm(strFormName)
                Exit For
            End If
        Next

    End Sub

    Private Sub cmdObjProps_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdObjProps.MouseUp
        ' Integer division maps the .NET button flags to VB6 values. MouseButtons.Right is
        ' &H200000, so dividing by &H100000 gives 2, matching RightButton.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        Dim strHeading As String
        Dim strMsg As String
        Dim intReturn As Short
        strHeading = ""
        strMsg = ""
        intReturn = 0
        ' A right click shows a help message describing the preview button instead of running the
        ' preview.
        If Button = VB6.MouseButtonConstants.RightButton Then
            strHeading = "Preview Access Forms"
            strMsg = "Click to preview how the currently selected " & "Access Form will look when converted and running " & "in Visual Basic."
            intReturn = DispHelp(strHeading, strMsg, 1)
        End If
    End Sub
End Class
