' Converts Access queries selected in the form's list into Visual Basic .NET module source, and
' sends the first selected report to a preview or print routine. ConvertQueries reads each
' selected query's SQL from the open DAO database and wraps it in a generated Sub that assigns
' strSQL. It then either appends every Sub to one module through file number 1 or hands each one
' to WriteSQLQuery for its own module. Both routines share form-level state, such as the list
' counts, the name arrays and the converted name set by SetupQueryNames, and both rely on an On
' Error handler that resumes past known error numbers. The report button's click and right-click
' handlers route to ConvertReports and to context help.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form
#Region "Variable Declarations"
	'Private Variable Declarations
#End Region

#Region "ConvertQueries Sub"
    ''' <summary>
    ''' Finds the selected queries and confirms an output directory, and for large batches asks the
    ''' user first. It then writes the SQL of each selected query either into one combined module or
    ''' into separate modules, and ends with a summary message. The ByRef flag only decides whether
    ''' every list item is selected first; it is not changed here.
    ''' </summary>
    Private Sub ConvertQueries(ByRef blnSelectAllItems As Boolean)

        Dim deQuery As dao.QueryDef

        Dim strMsg As String = ""
        Dim strQryName As String = ""
        Dim strQryNameTrk As String = ""
        Dim strQry As String = ""
        Dim strMin As String = ""
        Dim strSec As String = ""
        Dim strTimeCnvD As String = ""
        Dim intErrNum As Integer = 0

        Dim shtNumConv As Short = 0
        Dim shtNumQryConvErr As Short = 0
        Dim shtCtr As Short = 0
        Dim blnItemSelected As Boolean = False
        Dim blnMultiQrys As Boolean = False

        Dim datCTime As Date

        ' ReDim to bounds 0..1 resets the list of generated Sub names. Each name is stored at the
        ' current upper bound and the array then grows by one, so index 0 stays empty and the last
        ' slot is always the empty one waiting for the next name; after two queries the bounds are
        ' 0..3 with names at 1 and 2.
        ReDim mstrArrVbQrys(1)
        mintNumQrys = Me.lstQueries.Items.Count

        ' Select-all mode marks every item and counts them all; otherwise only the existing
        ' selection is counted and the first selected name is kept in strQryNameTrk for the
        ' progress label.
        If blnSelectAllItems = True Then
            For shtCtr = 0 To (mintNumQrys - 1)
                Me.lstQueries.Items(shtCtr).Selected = True
            Next
            blnItemSelected = True
            shtNumConv = mintNumQrys
        Else
            For shtCtr = 0 To (mintNumQrys - 1)
                If Me.lstQueries.Items(shtCtr).Selected = True Then
                    If Len(strQryNameTrk) = 0 Then
                        strQryNameTrk = Me.lstQueries.Items(shtCtr).Text
                    End If
                    shtNumConv = (shtNumConv + 1)
                    blnItemSelected = True
                End If
            Next
        End If

        ' Nothing is written unless there is at least one selection and GetOutputDir returns True;
        ' the error handler is only armed after these checks.
        If blnItemSelected = False Then
            MsgBox("Please select a Query to convert from the displayed list first.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        Else
            If GetOutputDir() = False Then
                Exit Sub
            End If
            mblnAllQrys = False
        End If

        ' From here on, errors 2601 and 3258 resume at the next statement with intErrNum set,
        ' which is how a query whose SQL cannot be read is counted below instead of aborting the
        ' run.
        On Error GoTo ConvertQueries_Err

        If mintNumQrys = 0 Then
            MsgBox("There are no Queries to convert.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        Else
            Dim dteConversionDate As Date
            ' Batches over 50 get a time estimate formatted as mm:ss and a Yes/No prompt whose
            ' default button is No, so pressing Enter cancels.
            If shtNumConv > 50 Then
                dteConversionDate = Date.FromOADate(shtNumConv * 1.618 / 60)
                strTimeCnvD = Format(dteConversionDate, "mm:ss")
                If MsgBox("Selecting more than 50 Queries to convert to Visual Basic .NET Module (.vb) files may take about " _
                          & strTimeCnvD & " seconds to complete depending on how complex the Queries are. " _
                          & vbCrLf & vbCrLf _
                          & "It is recommended that you convert no more than about 25 Queries at one time." _
                          & vbCrLf & vbCrLf & "Do you still want to convert the" _
                          & Str(shtNumConv) & " selected Queries?", vbQuestion + vbYesNo + vbDefaultButton2, "Access to Visual Basic .NET Object Converter (Eval)") = vbNo Then
                    Exit Sub
                End If
            End If

            ' The combined-module path is taken only when more than one query is selected and the
            ' multi-select box is checked; otherwise blnMultiQrys stays False and the per-query
            ' path below runs.
            If shtNumConv > 1 Then
                If chkMultiSel.CheckState = System.Windows.Forms.CheckState.Checked Then
                    'Write Queries to Visual Basic .NET Module
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    datCTime = TimeOfDay
                    blnMultiQrys = True
                    ' Reset so it now counts queries actually written; its zero value also marks
                    ' that the module header has not been printed yet.
                    shtNumConv = 0
                    mblnAllQrys = True
                    strMsg = IIf(mintNumQrys = 1, "Converting Query...", "Converting Queries...")

                    Me.lblCurDb.Visible = False
                    Me.lblPct.Visible = True
                    Me.lblPercent.Visible = True

                    ' The bar's maximum is the full list count, not the selected count, because
                    ' its value advances with every list index.
                    With ProgressBar1.Item(0)
                        .Visible = True
                        .Value = .Minimum
                        .Maximum = mintNumQrys
                    End With

                    'Refresh Database
                    mdbsCurr.QueryDefs.Refresh()

                    For shtCtr = 0 To (mintNumQrys - 1)
                        ' Cleared for each item so a 2601 or 3258 caught by the handler while
                        ' reading this query's SQL affects only this query.
                        intErrNum = 0

                        Me.ProgressBar1.Item(0).Value = shtCtr
                        strQryName = Me.lstQueries.Items(shtCtr).Text
                        Me.lblPct.Text = "Query: " & strQryNameTrk
                        ' Share of the list scanned so far, e.g. index 5 of 20 items gives 25%.
                        Me.lblPercent.Text = VB6.Format((shtCtr / mintNumQrys) * 100, "##") & "%"
                        If Me.lstQueries.Items(shtCtr).Selected = True Then
                            strQryNameTrk = Me.lstQueries.Items(shtCtr).Text
                            Me.Refresh()
                            'For deQuery
                            For Each deQuery In mdbsCurr.QueryDefs
                                With deQuery
                                    If .Name = strQryName Then
                                        ' Names beginning with a tilde are matched but skipped, so
                                        ' they are neither written nor counted as errors.
                                        If Strings.Left(strQryName, 1) <> "~" Then
                                            strQry = .SQL

                                            ' If reading .SQL raised 2601 or 3258, the handler
                                            ' resumed here with intErrNum set, so the query is
                                            ' counted as not converted and nothing is printed.
                                            If intErrNum = 2601 Or intErrNum = 3258 Then
                                                'CAUSES GPF
                                                '1 can't open sub datasheet
                                                '2 Invalid Join (error trapped in RunSQL and RunReportSQL functions
                                                shtNumQryConvErr = shtNumQryConvErr + 1
                                            Else
                                                'Write Query to Visual Basic .NET Module
                                                If Len(strQry) <> 0 Then
                                                    ' mblnAllQrys was set True before the loop and
                                                    ' becomes False once a second query is about to be
                                                    ' written.
                                                    If shtNumConv > 0 Then
                                                        mblnAllQrys = False
                                                    End If

                                                    'Setup Query Name for Visual Basic Variable and Module Names
                                                    SetupQueryNames(strQryName)

                                                    ' A converted name ending in vb is cut at its first
                                                    ' dot so the Sub name carries no extension, e.g.
                                                    ' qryOrders.vb becomes qryOrders.
                                                    If Strings.Right(pstrCnvQry, 2) = "vb" Then
                                                        pstrCnvQry = Strings.Left(pstrCnvQry, InStr(pstrCnvQry, ".") - 1)
                                                    End If

                                                    ' The module header and the shared strSQL
                                                    ' declaration are printed once, just before the
                                                    ' first converted query; the module name is
                                                    ' mstrQryBasName up to its first dot, e.g.
                                                    ' Queries.vb gives Module Queries.
                                                    If shtNumConv = 0 Then
                                                        PrintLine(1, "Module " & Mid(mstrQryBasName, 1, InStr(mstrQryBasName, ".") - 1))
                                                        PrintLine(1, "    Dim strSQL as String = """"")
                                                    End If

                                                    ' Line breaks are removed and double quotes go
                                                    ' through ReplaceDoubleQuotes so the SQL can sit
                                                    ' inside one quoted string literal on a single line
                                                    ' of the generated Sub.
                                                    strQry = StripCRLF(strQry)
                                                    strQry = IIf(InStr(strQry, """") > 0, ReplaceDoubleQuotes(strQry), strQry)
                                                    ' The generated text is a three-line Sub named after
                                                    ' the query that assigns the whole SQL to the
                                                    ' module-level strSQL.
                                                    strQry = "    Sub " & pstrCnvQry & "()" _
                                                           & vbCrLf & "        strSQL = " & """" _
                                                           & strQry & """" & vbCrLf & "    End Sub"
                                                    PrintLine(1, strQry)
                                                    shtNumConv = (shtNumConv + 1)
                                                    mstrArrVbQrys(UBound(mstrArrVbQrys)) = pstrCnvQry
                                                    ReDim Preserve mstrArrVbQrys(UBound(mstrArrVbQrys) + 1)
                                                End If
                                            End If

                                        End If

                                        Exit For
                                    End If
                                End With
                            Next deQuery
                        End If
                    Next shtCtr
                    ' End Module and FileClose run once after the whole list is scanned, so file
                    ' number 1 must stay open for the entire loop.
                    PrintLine(1, "End Module")
                    FileClose(1)
                End If
            End If

            ' Per-query path: each selected query goes to its own module through WriteSQLQuery,
            ' using the same Sub text as the combined path but with no module header written here.
            If blnMultiQrys = False Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                datCTime = TimeOfDay
                shtNumConv = 0

                strMsg = IIf(mintNumQrys = 1, "Converting Query...", "Converting Queries...")
                For shtCtr = 0 To (mintNumQrys - 1)
                    intErrNum = 0
                    If Me.lstQueries.Items(shtCtr).Selected = True Then
                        strQryName = Me.lstQueries.Items(shtCtr).Text

                        'Write Queries to Visual Basic .NET Modules
                        For Each deQuery In mdbsCurr.QueryDefs
                            With deQuery
                                If .Name = strQryName Then
                                    strQry = .SQL
                                    Exit For
                                End If
                            End With
                        Next deQuery

                        If intErrNum = 2601 Or intErrNum = 3258 Then
                            'CAUSES GPF
                            '1 can't open sub datasheet
                            '2 Invalid Join (error trapped in RunSQL and RunReportSQL functions
                            shtNumQryConvErr = shtNumQryConvErr + 1
                            ' NextItem sits just before Next, so jumping there still advances the
                            ' loop counter to the next list index.
                            GoTo NextItem
                        Else
                            'Write Query to .NET Module
                            If Len(strQry) = 0 Then
                                ' Queries with empty SQL are skipped without being counted as
                                ' errors.
                                GoTo NextItem
                            Else
                                'Setup Query Name for Visual Basic Variable and Module Names
                                SetupQueryNames(strQryName)

                                If Strings.Right(pstrCnvQry, 2) = "vb" Then
                                    pstrCnvQry = Strings.Left(pstrCnvQry, InStr(pstrCnvQry, ".") - 1)
                                End If

                                strQry = StripCRLF(strQry)
                                strQry = IIf(InStr(strQry, """") > 0, ReplaceDoubleQuotes(strQry), strQry)
                                strQry = "    Sub " & pstrCnvQry & "()" _
                                       & vbCrLf & "        strSQL = " & """" _
                                       & strQry & """" & vbCrLf & "    End Sub"
                                WriteSQLQuery(strQry)
                                shtNumConv = (shtNumConv + 1)
                                mstrArrVbQrys(UBound(mstrArrVbQrys)) = pstrCnvQry
                                ReDim Preserve mstrArrVbQrys(UBound(mstrArrVbQrys) + 1)
                            End If
                        End If
                    End If
NextItem:
                Next shtCtr
            End If

            ' The summary wording depends on how many queries were written: one names the query
            ' and module, several name the combined module or give just the count.
            If shtNumConv > 0 Then
                If shtNumConv = 1 Then
                    strMsg = "Successfully converted Access Query: " & strQryName _
                           & " to Visual Basic .NET Module: " & pstrCnvQry & "." & vbCrLf & vbCrLf
                    strMsg = strMsg & "Converted Query is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                Else
                    If blnMultiQrys Then
                        strMsg = "Successfully converted " & LTrim(Str(shtNumConv)) & " Access Queries to Visual Basic .NET Module " & mstrQryBasName & "." & vbCrLf & vbCrLf
                        strMsg = strMsg & "Converted Queries are saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                    Else
                        strMsg = "Successfully converted " & LTrim(Str(shtNumConv)) & " Access Queries to Visual Basic .NET Modules. " & vbCrLf & vbCrLf
                        strMsg = strMsg & "Converted Queries are saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
                    End If
                End If

                If shtNumQryConvErr > 0 Then
                    If shtNumQryConvErr = 1 Then
                        strMsg = strMsg & "Note: One Access Query was not converted to a Visual Basic .NET Module. You either do not have permission for the Query or the Query contains invalid Joins." & vbCrLf & vbCrLf
                    Else
                        strMsg = strMsg & "Note:" & Str(shtNumQryConvErr) & " Access Queries were not converted to Visual Basic .NET Modules. You either do not have permission for the Queries or they contain invalid Joins." & vbCrLf & vbCrLf
                    End If
                End If

                ' The elapsed time is split into zero-padded minute and second components, e.g. 1
                ' minute 5 seconds gives 01:05; hours are not shown.
                Dim datCTime2 As Date
                Dim ts As System.TimeSpan
                datCTime2 = DateTime.Now
                ts = datCTime2.Subtract(datCTime)
                If ts.Minutes < 10 Then strMin = "0" & ts.Minutes Else strMin = ts.Minutes
                If ts.Seconds < 10 Then strSec = "0" & ts.Seconds Else strSec = ts.Seconds
                strTimeCnvD = strMin & ":" & strSec
                ' The singular form is chosen from the last two characters of the time text only.
                If Strings.Right(strTimeCnvD, 2) = "01" Then
                    strMsg = strMsg & "Conversion completed in: " & strTimeCnvD _
                           & " second."
                Else
                    strMsg = strMsg & "Conversion completed in: " & strTimeCnvD _
                           & " seconds."
                End If
            Else
                strMsg = "Unable to convert Access Queries to Visual Basic .NET Modules." & vbCrLf & vbCrLf

                If shtNumQryConvErr > 0 Then
                    If shtNumQryConvErr = 1 Then
                        strMsg = strMsg & "Note: One Access Query was not converted to a Visual Basic Module. You either do not have permission for the Query or the Query contains invalid Joins." & vbCrLf & vbCrLf
                    Else
                        strMsg = strMsg & "Note: " & Str(shtNumQryConvErr) & " Access Queries were not converted to Visual Basic .NET Modules. You either do not have permission for the Queries or they contain invalid Joins." & vbCrLf & vbCrLf
                    End If
                End If
            End If

            ' The cursor, labels and progress bar are restored after the message on every path
            ' that reaches the summary.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(strMsg, MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")

            Me.lblCurDb.Visible = True
            Me.lblPct.Text = ""
            Me.lblPercent.Text = ""

            With ProgressBar1(0)
                .Visible = False
                .Value = .Minimum
            End With
        End If

        Exit Sub

' Errors 2601 and 3258 resume at the following statement, with intErrNum recording them for the
' checks above; any other error shows its number and text, restores the cursor and leaves the
' method.
ConvertQueries_Err:
        intErrNum = Err.Number
        Select Case Err.Number
            Case 2601, 3258
                Resume Next
            Case Else
                MsgBox("ConvertQueries() - Error #" & Err.Number & vbCrLf & ErrorToString, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
        End Select

    End Sub
#End Region

#Region "cmdConvertRpt_Click Event"
	''' <summary>
	''' The report button never uses select-all; ConvertReports acts on the current selection.
	''' </summary>
	Private Sub cmdConvertRpt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertRpt.Click

        ConvertReports(False)

    End Sub
#End Region

#Region "cmdConvertRpt_MouseUp Event"
	Private Sub cmdConvertRpt_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertRpt.MouseUp
		' Integer division maps WinForms button and modifier flags to the VB6 values, e.g.
		' MouseButtons.Right (&H200000) \ &H100000 gives 2, and Keys.Shift (&H10000) \ &H10000
		' gives 1.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		If Button = VB6.MouseButtonConstants.RightButton Then
			' SendKeys queues F1, so the help keyword and topic-ID navigator set next are already
			' in place when the key is processed.
			SendKeys.Send("{F1}")
			With hlpVboc
                .SetHelpKeyword(cmdConvertRpt, 460)
                .SetHelpNavigator(cmdConvertRpt, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If
	End Sub
#End Region

#Region "ConvertReports"
    ''' <summary>
    ''' Acts only on the first selected report: it is shown in the progress label and passed to
    ''' PreviewReport or PrintReport, depending on which option button is checked; if neither is
    ''' checked, nothing further happens.
    ''' </summary>
    Private Sub ConvertReports(ByRef blnConvertAllRpts As Boolean)

        Dim strRptRecOld As String = ""
        Dim strRptName As String = ""
        Dim intErrNum As Integer = 0

        Dim blnItemSelected As Boolean = False

        Dim shtCtr As Short = 0

        ReDim mstrArrVbRpts(1)

        On Error GoTo ConvertReports_Err

        mintNumReports = lstReports.Items.Count
        
        strRptRecOld = ""
        ' Exit For stops at the first selected item, so later selections are ignored.
        For shtCtr = 0 To (mintNumReports - 1)
            If Me.lstReports.Items(shtCtr).Selected = True Then
                strRptRecOld = lstReports.Items(shtCtr).Text
                blnItemSelected = True
                Exit For
            End If
        Next

        If blnItemSelected = False Then
            MsgBox("Please select a Report to convert from the displayed list first.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

        If mintNumReports = 0 Then
            MsgBox("There are no Reports to convert.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        Else
            Me.lblPct.Text = "Report: " & strRptRecOld
        End If

        If optReportPreview.Checked = True Then
            PreviewReport(strRptRecOld)
        Else
            If optReportPrint.Checked = True Then
                PrintReport(strRptRecOld)
            End If
        End If

        Exit Sub
' Every error resumes at the next statement after a message: 2601 gets a permission message, and
' any other error shows its number and text and resets the cursor.
ConvertReports_Err:
        intErrNum = Err.Number
        Select Case Err.Number
            Case 2601
                MsgBox("You don't have permission to open Report " & strRptName & ".", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
            Case Else
                MsgBox("ConvertReports_Click() - Error #" & Err.Number & vbCrLf & ErrorToString, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Resume Next
        End Select

        mblnIsReport = False
    End Sub
#End Region
End Class
