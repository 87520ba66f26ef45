' Writes the controls of one section of the current Access report as item blocks in a text
' definition file, giving each control a numeric item type and writing its name, position, size,
' font, caption and data binding. Text boxes are kept as bound or computed fields only in certain
' sections; elsewhere they become a label with a caption token, or a rectangle. For bound and
' computed fields the method opens the report's record source through DAO to find which table or
' query supplies the field, and may rewrite the shared record source string while doing so. One
' error handler stores each error number and resumes at the next line, so later checks on intErr
' choose the fallbacks.
Imports Access = Microsoft.Office.Interop.Access
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

#Region "Report Conversion Methods"

    ''' <summary>
    ''' File number 1 must already be open for output, because every line is written there with
    ''' PrintLine, and mrptCurr and mdbsCurr must refer to the open report and database; the section
    ''' number decides both where controls are read and which text boxes are kept.
    ''' </summary>
    Public Sub PrintReportSectionControls(ByRef intSectionNum As Short, ByRef intNumRptSectionControls As Short)

        'Purpose:   This procedure prints all of the controls in the passed report section control collection
        '           to the open output file.
        'Inputs:    intSectionNum:  the corresponding report section's index pointer
        '           intNumRptSectionControls:   the total # of controls in the passed section control collection

        Dim oExistingCtls As Object = Nothing

        Dim fld As DAO.Field
        Dim intCount As Short
        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim intSubReportNameStart As Short
        Dim intSubReportNameEnd As Short
        Dim intCtrlType As Short
        Dim intFunctionType As Short
        Dim intTableOrQuery As Short
        Dim blnAllowed As Boolean
        Dim qdf As DAO.QueryDef
        Dim rst As DAO.Recordset
        Dim k2 As Short
        Dim strLabel As String
        Dim strFieldName As String
        Dim strFieldSource As String
        Dim strSQLTemp As String
        Dim strRowSource As String
        Dim strWhere As String
        ' Holds the number of the last trapped error; since the handler resumes at the next line,
        ' the code tests this value right after a call that may fail.
        Dim intErr As Integer

        strFieldName = ""
        strLabel = ""
        strFieldSource = ""
        strSQLTemp = ""
        strRowSource = ""
        strWhere = ""

        intErr = 0
        intCtrlType = 0
        intSubReportNameStart = 0
        intSubReportNameEnd = 0
        intFunctionType = 0
        intTableOrQuery = 0
        intCount = 0
        i = 0
        j = 0
        k = 0
        k2 = 0


        ' All errors below go to the one handler at the end, which records the number and carries
        ' on with the following statement.
        On Error GoTo PrintReportSectionControlsErr

        With mrptCurr
            ' Items are numbered from 0 in collection order; a count of 0 writes nothing.
            For intCount = 0 To intNumRptSectionControls - 1

                oExistingCtls = .Section(intSectionNum).Controls.Item(intCount)

                ' If reading the section's collection raised error 2467, the handler resumed here,
                ' and the control at the same index is taken from the report's own Controls
                ' collection instead.
                If intErr = 2467 Then
                    oExistingCtls = mrptCurr.Controls.Item(intCount)
                    intErr = 0
                End If


                ' Label, line, rectangle and image map to 3, 5, 6 and 7; any other control type is
                ' written as a rectangle.
                Select Case oExistingCtls.ControlType
                    Case Access.AcControlType.acLabel
                        intCtrlType = 3

                    Case Access.AcControlType.acTextBox
                        ' A text box whose source begins with "=", such as "=[Qty]*[Price]",
                        ' becomes a computed field (13); a plain source such as "Amount" becomes a
                        ' bound field (4).
                        intCtrlType = IIf(VB.Left(oExistingCtls.ControlSource, 1) = "=" And Not VB.Left(oExistingCtls.ControlSource, 2) = Chr(34), 13, 4)

                    Case Access.AcControlType.acLine
                        intCtrlType = 5

                    Case Access.AcControlType.acRectangle
                        intCtrlType = 6

                    Case Access.AcControlType.acImage
                        intCtrlType = 7

                    Case Else
                        intCtrlType = 6

                End Select

                blnAllowed = False

                ' Labels and shapes are always kept; a text box is kept only in the sections
                ' listed below, otherwise it takes the substitute path in the Else branch.
                Select Case intCtrlType
                    Case 3, 5, 6, 7
                        blnAllowed = True

                    Case 4
                        ' Bound fields (4) are kept in sections 0 and 5 and in every section from
                        ' 6 up.
                        If intSectionNum = 0 Or intSectionNum = 5 Or intSectionNum >= 6 Then
                            blnAllowed = True
                        End If

                    Case 13
                        ' Computed fields (13) are kept in section 2 and in every section from 6
                        ' up.
                        If intSectionNum = 2 Or intSectionNum >= 6 Then
                            blnAllowed = True
                        End If

                End Select

                If blnAllowed Then
                    ' Str puts a leading space before a non-negative number and LTrim removes it,
                    ' so item 3 of a bound field gives "ItemType3 = 4".
                    PrintLine(1, "      ItemType" & LTrim$(Str(intCount)) & " = " & intCtrlType)
                    PrintLine(1, "      BeginProperty Item" & LTrim$(Str(intCount)))
                    PrintLine(1, "         _Version        = " & RPT_VERSION)

                    strFieldName = ChkObjName(oExistingCtls.Name)
                    PrintLine(1, "         Name            = """ & strFieldName & """")

                    PrintLine(1, "         Object.Left     = " & GetControlLeft(oExistingCtls))
                    PrintLine(1, "         Object.Top      = " & oExistingCtls.Top)
                    PrintLine(1, "         Object.Width    = " & oExistingCtls.Width)

                    ' A line (5) gets no Height entry.
                    If intCtrlType <> 5 Then
                        PrintLine(1, "         Object.Height   = " & oExistingCtls.Height)
                    End If

                    ' Only labels, bound fields and computed fields get a Font block.
                    If intCtrlType <> 5 And intCtrlType <> 6 And intCtrlType <> 7 Then
                        PrintLine(1, "         BeginProperty Font")
                        PrintLine(1, "            Name          = """ & oExistingCtls.FontName & """")
                        PrintLine(1, "            Size          = " & oExistingCtls.FontSize)
                        PrintLine(1, "            Charset       = 0")
                        PrintLine(1, "            Weight        = " & oExistingCtls.FontWeight)
                        ' The True or False text, apostrophe included, is written into the output
                        ' as is.
                        PrintLine(1, "            Underline     = " & IIf(oExistingCtls.FontUnderline, "-1  'True", "0   'False"))
                        PrintLine(1, "            Italic        = " & IIf(oExistingCtls.FontItalic, "-1  'True", "0   'False"))
                        PrintLine(1, "         EndProperty")
                    End If

                    If intCtrlType = 3 Then
                        ' The caption passes through StripCRLF, and through ReplaceDoubleQuotes
                        ' only when it contains a double quote, before it is written between
                        ' quotes.
                        strLabel = StripCRLF(oExistingCtls.Caption)
                        strLabel = IIf(InStr(strLabel, Chr(34)) > 0, ReplaceDoubleQuotes(strLabel), strLabel)
                        PrintLine(1, "         Object.Caption  = """ & strLabel & """")
                        PrintLine(1, "         Alignment       = " & oExistingCtls.TextAlign)
                    End If

                    If intCtrlType = 4 Or intCtrlType = 13 Then
                        If VB.Left(oExistingCtls.ControlSource, 1) = "=" Then
                            ' Takes the text between the first "[" and the first "]". For example,
                            ' "=Sum([Amount])" gives i = 7 and j = 13, so Mid(..., 7, 6) =
                            ' "Amount". A source without brackets, such as =Date(), gives "".
                            i = InStr(oExistingCtls.ControlSource, "[") + 1
                            j = InStr(oExistingCtls.ControlSource, "]")
                            strFieldName = Mid(oExistingCtls.ControlSource, i, IIf(j > i, j - i, 0))
                            PrintLine(1, "         DataField       = """ & strFieldName & """")
                        Else
                            ' A source that does not begin with "=" is written whole as the field
                            ' name.
                            PrintLine(1, "         DataField       = """ & oExistingCtls.ControlSource & """")
                        End If

                        PrintLine(1, "         BeginProperty DataFormat")
                        PrintLine(1, "            Type             = 0")

                        strFieldSource = oExistingCtls.Format

                        ' A Format beginning with "=" is written as an empty format.
                        If VB.Left(strFieldSource, 1) = "=" Then
                            PrintLine(1, "            Format           = """"")
                        Else
                            PrintLine(1, "            Format           = """ & oExistingCtls.Format & """")
                        End If

                        PrintLine(1, "            HaveTrueFalseNull= 0")
                        PrintLine(1, "            FirstDayOfWeek   = 0")
                        PrintLine(1, "            FirstWeekOfYear  = 0")

                        ' An empty or null Format gives LCID 1024; any other Format gives 1033.
                        If IsDBNull(oExistingCtls.Format) Or Len(oExistingCtls.Format) = 0 Then
                            PrintLine(1, "            LCID             = 1024")
                        Else
                            PrintLine(1, "            LCID             = 1033")
                        End If

                        If intCtrlType = 13 Then
                            If (VB.Left(oExistingCtls.ControlSource, 1) = "=") Then
                                ' The first name found wins, in this order, so "=Sum([Count])"
                                ' gives 0 and not 4; a source with none of these names gives 7.
                                If InStr(oExistingCtls.ControlSource, "Sum") Then
                                    intFunctionType = 0
                                ElseIf InStr(oExistingCtls.ControlSource, "Ave") Then
                                    intFunctionType = 1
                                ElseIf InStr(oExistingCtls.ControlSource, "Min") Then
                                    intFunctionType = 2
                                ElseIf InStr(oExistingCtls.ControlSource, "Max") Then
                                    intFunctionType = 3
                                ElseIf InStr(oExistingCtls.ControlSource, "Count") Then
                                    intFunctionType = 4
                                ElseIf InStr(oExistingCtls.ControlSource, "StDev") Then
                                    intFunctionType = 6
                                Else
                                    intFunctionType = 7
                                End If
                            Else
                                intFunctionType = 7
                            End If

                            PrintLine(1, "         FunctionType   = " & intFunctionType)
                        End If

                        ' For a source beginning with "=", the bracket text is extracted again;
                        ' for any other source strFieldName still holds the checked control name
                        ' from the Name line, and that name is what the field search below
                        ' compares with.
                        If intCtrlType = 4 Or intCtrlType = 13 Then
                            If VB.Left(oExistingCtls.ControlSource, 1) = "=" Then
                                i = InStr(oExistingCtls.ControlSource, "[") + 1
                                j = InStr(oExistingCtls.ControlSource, "]")
                                strFieldName = Mid(oExistingCtls.ControlSource, i, IIf(j > i, j - i, 0))
                            End If

                            ' Section 5 takes its data member from pstrGroupingName instead of
                            ' looking up the record source.
                            If intSectionNum <> 5 Then
                                intTableOrQuery = TableOrQuery(mstrRptRecordSrc)

                                ' When TableOrQuery returns 0 the source is either SQL text or a
                                ' saved query name; any other result opens the source directly.
                                If intTableOrQuery = 0 Then
                                    ' A source starting with SELECT or TRANSF, in any case, is
                                    ' SQL; anything else is looked up as a saved query.
                                    If Not (UCase$(VB.Left(mstrRptRecordSrc, 6)) = "SELECT") And Not (UCase$(VB.Left(mstrRptRecordSrc, 6)) = "TRANSF") Then
                                        qdf = mdbsCurr.QueryDefs(mstrRptRecordSrc)
                                        ' GetQueryParams is called on the query before it is
                                        ' opened; the query object is closed right after the
                                        ' recordset is taken from it.
                                        GetQueryParams(qdf)
                                        With qdf
                                            rst = .OpenRecordset
                                            .Close()
                                        End With
                                    Else
                                        rst = mdbsCurr.OpenRecordset(mstrRptRecordSrc, DAO.RecordsetTypeEnum.dbOpenDynaset)

                                        ' If the dynaset could not be opened with error 3061, the
                                        ' handler resumed here, and the SQL is passed through
                                        ' ExtractSQL for one of two retries.
                                        If intErr = 3061 Then
                                            intErr = 0
                                            strSQLTemp = ExtractSQL(mstrRptRecordSrc)
                                            If VB.Left(strSQLTemp, 10) = "PARAMETERS" Then
                                                strSQLTemp = ExtractSQLParams(strSQLTemp)
                                                ' mstrRptRecordSrc is overwritten here, so every
                                                ' later control in this loop, and any later reader
                                                ' of the field, sees the rewritten source.
                                                mstrRptRecordSrc = strSQLTemp
                                                qdf = mdbsCurr.QueryDefs(mstrRptRecordSrc)
                                                GetQueryParams(qdf)
                                                With qdf
                                                    rst = .OpenRecordset
                                                    .Close()
                                                End With
                                            ElseIf InStr(mstrRptRecordSrc, "FORMS") Or InStr(mstrRptRecordSrc, "Forms") Or InStr(mstrRptRecordSrc, "forms") Or InStr(mstrRptRecordSrc, "!") Then
                                                ' For "SELECT * FROM T WHERE X=Forms!F!C", "WHERE "
                                                ' is found at 17, strWhere becomes "WHERE", and the
                                                ' cut below leaves "SELECT * FROM T ".
                                                If InStr(mstrRptRecordSrc, "WHERE ") Then
                                                    strWhere = Mid(mstrRptRecordSrc, InStr(mstrRptRecordSrc, "WHERE "), 5)
                                                ElseIf InStr(mstrRptRecordSrc, "Where ") Then
                                                    strWhere = Mid(mstrRptRecordSrc, InStr(mstrRptRecordSrc, "Where "), 5)
                                                ElseIf InStr(mstrRptRecordSrc, "where ") Then
                                                    strWhere = Mid(mstrRptRecordSrc, InStr(mstrRptRecordSrc, "where "), 5)
                                                Else
                                                    strWhere = ""
                                                End If

                                                ' Cuts the source just before its WHERE clause, so
                                                ' the dynaset opens without a filter that refers to
                                                ' forms or "!" references. A source without a WHERE
                                                ' clause is kept whole.
                                                If Len(strWhere) Then mstrRptRecordSrc = Mid(mstrRptRecordSrc, 1, InStr(mstrRptRecordSrc, strWhere) - 1)
                                                rst = mdbsCurr.OpenRecordset(mstrRptRecordSrc, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                            End If
                                        End If
                                    End If
                                Else
                                    rst = mdbsCurr.OpenRecordset(mstrRptRecordSrc, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                End If

                                ' Only the first field whose name equals strFieldName writes a
                                ' DataMember line; if no field matches, no DataMember line is
                                ' written for this control.
                                With rst
                                    For Each fld In .Fields
                                        With fld
                                            If .Name = strFieldName Then
                                                If intTableOrQuery = 0 Then
                                                    ' SQL sources are named "Command1"; a saved query is
                                                    ' named by mstrRptRecordSrc, which may have been
                                                    ' rewritten above.
                                                    If (UCase$(VB.Left(mstrRptRecordSrc, 6)) = "SELECT") Or (UCase$(VB.Left(mstrRptRecordSrc, 6)) = "TRANSF") Then
                                                        strRowSource = "Command1"
                                                    Else
                                                        strRowSource = mstrRptRecordSrc
                                                    End If
                                                Else
                                                    ' For a table or other direct source, the field's
                                                    ' SourceTable names the data member.
                                                    strRowSource = .SourceTable
                                                End If
                                                strRowSource = ChkObjName(strRowSource)
                                                PrintLine(1, "         DataMember  = """ & strRowSource & """")
                                                Exit For
                                            End If
                                        End With
                                    Next
                                    ' The recordset is closed after each control, so the next
                                    ' bound control opens the source again.
                                    .Close()
                                End With
                            Else
                                PrintLine(1, "         DataMember  = """ & pstrGroupingName & """")
                            End If

                        End If

                    End If
                Else
                    ' Only text boxes reach this branch; one whose source mentions a date, the
                    ' current time or a page number becomes a label, and any other becomes a
                    ' rectangle.
                    If (Not (InStr(oExistingCtls.ControlSource, "Date(") = 0) Or _
                          Not (InStr(oExistingCtls.ControlSource, "Now") = 0) Or _
                          Not (InStr(oExistingCtls.ControlSource, "Page") = 0)) Then
                        intCtrlType = 3
                        PrintLine(1, "      ItemType" & LTrim$(Str(intCount)) & " = " & intCtrlType)
                    Else
                        intCtrlType = 6
                        PrintLine(1, "      ItemType" & LTrim$(Str(intCount)) & " = " & intCtrlType)
                    End If

                    PrintLine(1, "      BeginProperty Item" & LTrim$(Str(intCount)))
                    PrintLine(1, "         _Version        = " & RPT_VERSION)

                    strFieldName = ChkObjName(oExistingCtls.Name)
                    PrintLine(1, "         Name            = """ & strFieldName & """")

                    PrintLine(1, "         Object.Left     = " & GetControlLeft(oExistingCtls))
                    PrintLine(1, "         Object.Top      = " & oExistingCtls.Top)
                    PrintLine(1, "         Object.Width    = " & oExistingCtls.Width)
                    PrintLine(1, "         Object.Height   = " & oExistingCtls.Height)

                    If intCtrlType = 3 Then
                        PrintLine(1, "         BeginProperty Font")
                        PrintLine(1, "            Name          = """ & oExistingCtls.FontName & """")
                        PrintLine(1, "            Size          = " & oExistingCtls.FontSize)
                        PrintLine(1, "            Charset       = 0")
                        PrintLine(1, "            Weight        = " & oExistingCtls.FontWeight)
                        PrintLine(1, "            Underline     = " & IIf(oExistingCtls.FontUnderline, "-1  'True", "0   'False"))
                        PrintLine(1, "            Italic        = " & IIf(oExistingCtls.FontItalic, "-1  'True", "0   'False"))
                        PrintLine(1, "         EndProperty")

                        ' The same tests run in the same order as above, so a source holding both
                        ' "Date(" and "Page" gets the "%D" token.
                        If InStr(oExistingCtls.ControlSource, "Date(") Then
                            PrintLine(1, "         Object.Caption  = ""%D""")
                        ElseIf InStr(oExistingCtls.ControlSource, "Now") Then
                            PrintLine(1, "         Object.Caption  = ""%t""")
                        ElseIf InStr(oExistingCtls.ControlSource, "Page") Then
                            PrintLine(1, "         Object.Caption  = ""%p""")
                        Else
                            PrintLine(1, "         Object.Caption  = """"")
                        End If
                        PrintLine(1, "         Alignment       = " & oExistingCtls.TextAlign)
                    End If
                End If

                ' Every item, kept or replaced, ends with this line, so each BeginProperty written
                ' above is closed.
                PrintLine(1, "      EndProperty   ' Item" & LTrim$(Str(intCount)))
            Next intCount

        End With

        ' Leaves before the handler so normal flow never runs it.
        Exit Sub

PrintReportSectionControlsErr:
        ' Every trapped error number is stored here; only 2467 and 3061 are reset to 0 by the
        ' checks above.
        intErr = Err.Number
        Select Case Err.Number
            Case 6
                ' Error 6 sets mlngObjHeight to 32767 and then carries on.
                mlngObjHeight = 32767
            ' These errors are passed over silently, leaving the current item with whatever lines
            ' were already written.
            Case 9, 91, 92, 438, 2186, 2452, 2455, 2462, 2464, 2465, 2467, 3061, 3078, 3265
            Case 3044
                ' Error 3044 sets mblnAttachErr for later code to check, without a message.
                mblnAttachErr = True
            Case Else
                ' Any other error shows a message box, and the conversion then carries on.
                MsgBox("PrintReportSectionControls() - Error #" & Err.Number & vbCrLf & ErrorToString(), vbCritical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select
        ' Execution continues at the statement after the one that failed, which is what lets the
        ' intErr checks for 2467 and 3061 run.
        Resume Next

    End Sub

#End Region

End Class
