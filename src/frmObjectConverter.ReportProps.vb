' Writes a converted Access report's layout as text lines to open file numbers 1 and 3.
' GetAccReportProps reads the section heights of mrptCurr, sums and caps them into mlngObjHeight,
' and writes a form header block to file 1. GetAccDataReportProps writes the data report section
' blocks to file 3, walking the visible sections in print order and passing each one to
' PrintReportSection and PrintReportSectionControls. PrintDataRepeaterTemplateProps writes
' DataRepeater template lines for the controls of mfrmCurr to file 3. The three share module
' fields such as mstrConvName, mstrObjProp and mlngObjHeight, and each handler reports or ignores
' an error and then resumes at the next statement.
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmObjectConverter

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes to file 3 the designer lines that add each control of mfrmCurr to the DataRepeater
    ''' template, then the repeater's size, location, name and text lines. The template height comes
    ''' from mlngObjHeight, which must already hold the summed section height.
    ''' </summary>
    Sub PrintDataRepeaterTemplateProps()

        Dim intI As Short, intJ As Short, intNumControls As Short
        Dim strCtlName As String
        Dim strMyStr As String
        Dim strCtrlType As String
        Dim intFormWidth As Short
        Dim intFormHeight As Short
        Dim blnLegacyCtlTest As Boolean

        '
        '   Note that most properties that require conversion contain "mstrObjProp"
        '   at the end of the property assignment.
        '
        strMyStr = "" : strCtlName = "" : strCtrlType = ""

        intNumControls = 0 : intJ = 0 : intI = 0
        intFormWidth = 0 : intFormHeight = 0
        blnLegacyCtlTest = False


        On Error GoTo PrintDataRepeaterTemplateProps_Err

        With mfrmCurr

            CalcFormHeight()

            If mblnContForm Then
            End If


            PrintLine(3, "'")
            PrintLine(3, "'dtr" & mstrConvName & "")
            PrintLine(3, "'")
            PrintLine(3, "'")
            PrintLine(3, "'dtr" & mstrConvName & ".ItemTemplate")
            PrintLine(3, "'")
            ' The loop bound comes from mlngNumControls, which has to be set before this call.
            intNumControls = mlngNumControls

            For intI = 0 To intNumControls
                mctlCurr = mfrmCurr.Controls(intI)
                With mctlCurr
                    strCtlName = mfrmCurr.Controls(intI).Name
                    strCtlName = ChkObjName(strCtlName)
                    '
                    '   Labels are added by their plain name, all other controls
                    '   through "Me.".
                    '
                    If .GetType().Name = "LabelClass" Then
                        PrintLine(3, "  Me.dtr" & mstrConvName & ".ItemTemplate.Controls.Add(" & strCtlName & ")")
                    Else
                        PrintLine(3, "  Me.dtr" & mstrConvName & ".ItemTemplate.Controls.Add(Me." & strCtlName & ")")
                    End If
                End With
            Next intI
            '
            '   Limit the width to a letter size sheet.
            '
            intFormWidth = IIf(.Width > 15360, 15360S, .Width)
            ' Scales twips down by 2/27, and assigning the result to a Short rounds it. For
            ' example, a capped width of 15360 gives 15360 / 27 * 2 = 1137.78, stored as 1138, and
            ' a height of 11520 gives 853.
            intFormWidth = intFormWidth / 27 * 2
            intFormHeight = mlngObjHeight / 27 * 2

            ' The repeater's own size, location and tab index are fixed values; only the template
            ' size follows the source object.
            PrintLine(3, "  Me.dtr" & mstrConvName & ".ItemTemplate.Size = New System.Drawing.Size(" & intFormWidth & ", " & intFormHeight & ")")
            PrintLine(3, "  Me.dtr" & mstrConvName & ".Location = New System.Drawing.Point(1, 28)")
            PrintLine(3, "  Me.dtr" & mstrConvName & ".Name = ""dtr" & mstrConvName & """")
            PrintLine(3, "  Me.dtr" & mstrConvName & ".Size = New System.Drawing.Size(532, 80)")
            PrintLine(3, "  Me.dtr" & mstrConvName & ".TabIndex = 0")
            PrintLine(3, "  Me.dtr" & mstrConvName & ".Text = ""DataRepeater1""")


            '
            '   Check the form's caption.
            '
            mstrObjProp = IIf(Len(Trim$(.Caption)) <> 0, CheckObjProp(Trim$(.Caption)), .Caption)
            ' The form's Text line is written only when mblnContForm is False.
            If Not mblnContForm Then
                PrintLine(3, "  Me.Text       = """ & mstrObjProp & """")
            End If
        End With

        Exit Sub
' Error 6 (Overflow) sets mlngObjHeight to 32767 and the listed Access error numbers are ignored
' without a message. Any other error shows a message box. In every case Resume Next continues
' after the failing statement, so output goes on with whatever values were already set.
PrintDataRepeaterTemplateProps_Err:
        Select Case Err.Number
            Case 6
                mlngObjHeight = 32767
            Case 2186, 2452, 2455, 2462, 2465
            Case Else
                MsgBox("PrintDataRepeaterTemplateProps() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select
        Resume Next
    End Sub

    ''' <summary>
    ''' Fills the section height fields from mrptCurr, derives the client height, and writes the
    ''' form property block to file 1. Those height fields and mlngObjHeight are later read by code
    ''' that sizes the report.
    ''' </summary>
    Sub GetAccReportProps()

        Dim lngBW As Short

        On Error GoTo GetAccReportProps_Err

        With mrptCurr

            '
            '   Get converted report section totals and add them.
            '
            mintFrmHdr = 0 : mintFrmPgHdr = 0
            mintFrmDetail = 0 : mintFrmPgFtr = 0 : mintFrmFooter = 0
            mintGroupLevel1Hdr = 0 : mintGroupLevel2Hdr = 0 : mintGroupLevel3Hdr = 0 : mintGroupLevel4Hdr = 0
            mintGroupLevel1Ftr = 0 : mintGroupLevel2Ftr = 0 : mintGroupLevel3Ftr = 0 : mintGroupLevel4Ftr = 0
            ' Each Section call can fail when the report lacks that section. The handler then
            ' resumes at the next line, and the matching field keeps the 0 it was just given.
            mintFrmHdr = .Section(Access.AcSection.acHeader).Height
            mintFrmPgHdr = .Section(Access.AcSection.acPageHeader).Height
            mintGroupLevel1Hdr = .Section(Access.AcSection.acGroupLevel1Header).Height
            mintGroupLevel2Hdr = .Section(Access.AcSection.acGroupLevel2Header).Height
            ' Group levels 3 and 4 are addressed by the plain indexes 9 to 12, the same numbering
            ' that GetAccDataReportProps uses when it names sections.
            mintGroupLevel3Hdr = .Section(9).Height
            mintGroupLevel4Hdr = .Section(11).Height
            mintFrmDetail = .Section(Access.AcSection.acDetail).Height
            mintGroupLevel1Ftr = .Section(Access.AcSection.acGroupLevel1Footer).Height
            mintGroupLevel2Ftr = .Section(Access.AcSection.acGroupLevel2Footer).Height
            mintGroupLevel3Ftr = .Section(10).Height
            mintGroupLevel4Ftr = .Section(12).Height
            mintFrmPgFtr = .Section(Access.AcSection.acPageFooter).Height
            mintFrmFooter = .Section(Access.AcSection.acFooter).Height
            ' The heights are Integers, so the sum cannot overflow; a sum above 11520 is cut to
            ' 11520 by the cap below.
            mlngObjHeight = mintFrmHdr + mintFrmPgHdr + mintGroupLevel1Hdr + mintGroupLevel2Hdr + mintGroupLevel3Hdr + mintGroupLevel4Hdr + mintFrmDetail + mintGroupLevel1Ftr + mintGroupLevel2Ftr + mintGroupLevel3Ftr + mintGroupLevel4Ftr + mintFrmPgFtr + mintFrmFooter + 120
            ' The total is capped at 720 * 16 = 11520 twips. For example, a report header of 360
            ' and a detail of 14400 sum to 14880 with the 120 padding, so ClientHeight is written
            ' as 11520.
            If mlngObjHeight > 720 * 16 Then
                mlngObjHeight = 720 * 16
            End If
            '
            ' Print these values to the FORM module.
            '
            PrintLine(1, "VERSION 5.00")
            PrintLine(1, "Begin VB.Form " & mstrConvName)

            ' A SpecialEffect of 2 or more is written as Appearance 1, and 0 or 1 passes through
            ' unchanged.
            lngBW = IIf(.Section(Access.AcSection.acDetail).SpecialEffect >= 2, 1, .Section(Access.AcSection.acDetail).SpecialEffect)

            PrintLine(1, "   Appearance    = " & lngBW)
            PrintLine(1, "   BackColor     = " & .Section(Access.AcSection.acDetail).BackColor)
            PrintLine(1, "   BorderStyle   = " & .BorderStyle)
            ' A caption that is blank after trimming is written as it stands. Otherwise the
            ' trimmed caption goes through CheckObjProp first.
            mstrObjProp = IIf(Len(Trim$(.Caption)) <> 0, CheckObjProp(Trim$(.Caption)), .Caption)
            PrintLine(1, "   Caption       = """ & mstrObjProp & """")
            PrintLine(1, "   ClientHeight  = " & mlngObjHeight)
            '
            '   The ClientLeft and Top are always 60 and 345 tw, otherwise
            '   you can get Error 388, can't set property value at runtime.
            '
            PrintLine(1, "   ClientLeft    = " & 60)
            PrintLine(1, "   ClientTop     = " & 345)
            ' Uses the same 15360-twip width cap as the DataRepeater template.
            PrintLine(1, "   ClientWidth   = " & IIf(.Width > 15360, 15360S, .Width))
            PrintLine(1, "   Enabled       = -1")
            PrintLine(1, "   HelpContextID = " & .HelpContextId)
            ' The report's MinMaxButtons value is written unchanged as both MaxButton and
            ' MinButton.
            PrintLine(1, "   MaxButton     = " & .MinMaxButtons)
            PrintLine(1, "   MinButton     = " & .MinMaxButtons)
            ' Unlike the caption, the Tag is passed to CheckObjProp untrimmed.
            mstrObjProp = IIf(Len(Trim$(.Tag)) <> 0, CheckObjProp(.Tag), .Tag)
            PrintLine(1, "   Tag           = """ & mstrObjProp & """")
        End With

        Exit Sub
GetAccReportProps_Err:
        Select Case Err.Number
            Case 6
                mlngObjHeight = 32767
            Case 2186, 2452, 2455, 2462, 2465
            Case Else
                MsgBox("GetAccReportProps() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the data report section blocks to file 3 and then the closing End line. The first
    ''' pass collects the indexes of visible sections, and the second pass writes intC sections
    ''' while stepping intSectionIdx through Access print order: headers, then detail, then footers.
    ''' </summary>
    Sub GetAccDataReportProps()

        Dim intG As Short
        Dim parrSectionStats() As Short
        Dim intB As Short, intC As Short, intH As Short, intJ As Short, intK As Short, intL As Short, intM As Short
        Dim intSectionIdx As Short
        Dim lngErr As Integer
        Dim strMyStr As String
        Dim strMyMsg As String, strMyHld As String
        Dim strCtrlType As String


        strMyStr = "" : strMyMsg = "" : strMyHld = "" : strCtrlType = ""
        lngErr = 0 : intK = 0 : intC = 0 : intH = 0
        intG = 0 : intSectionIdx = 0 : intL = 0 : intJ = 0
        intB = 0 : intM = 0 : ReDim parrSectionStats(0)

        On Error GoTo GetAccDataReportProps_Err

        With mrptCurr
            SetupVBReport()
            ' mstrRptRecordSrc keeps the trimmed record source for use outside this method.
            mstrRptRecordSrc = Trim$(.RecordSource)
            ' A source starting with SELECT or TRANSF, in any case, gets its line breaks stripped
            ' and its quotes replaced.
            If UCase(VB.Left(mstrRptRecordSrc, 6)) = "SELECT" Or UCase(VB.Left(mstrRptRecordSrc, 6)) = "TRANSF" Then
                mstrRptRecordSrc = StripCRLF(mstrRptRecordSrc)
                mstrRptRecordSrc = IIf(InStr(mstrRptRecordSrc, Chr(34)) > 0, ReplaceDoubleQuotes(mstrRptRecordSrc), mstrRptRecordSrc)
            End If
            '
            '   Get sections' stats and print the DataSource props to the FORM module.
            '
            PrintLine(3, "   DataMember    = """ & pstrGroupingName & """")

            ' intC is the section count and intG is the group count. Both drive the step from the
            ' detail section to the first footer further down.
            intC = CountReportSections(mrptCurr)
            intG = CountReportGroups(mrptCurr)

            PrintLine(3, "   NumSections   = " & intC)

            ' Checks every Access section index from 0 to 12 and appends each visible one to
            ' parrSectionStats.
            For intB = 0 To 12
                ' The handler stores each error number in lngErr. It is reset so that an error in
                ' an earlier section cannot suppress this one.
                lngErr = 0
                '
                '   There are 13 sections available in Access, numbered 0 to 12.
                '
                If .Section(intSectionIdx).Visible Then
                    '
                    '   Only process sections marked for printing.
                    '
                    If lngErr <> 2462 Then
                        '
                        '   No error occurred so far.
                        '
                        parrSectionStats(intM) = intSectionIdx
                        ' The array grows by one slot after each append, so it always ends with
                        ' one unused element that holds 0. Visible sections 0, 1 and 2 give {0, 1,
                        ' 2, 0}.
                        ReDim Preserve parrSectionStats(UBound(parrSectionStats) + 1)
                        intM = intM + 1
                    End If
                End If
                intSectionIdx = intSectionIdx + 1
            Next intB

            ' The second collected entry becomes the first section written, and intL is the bound
            ' for the group-header walk below.
            intSectionIdx = parrSectionStats(1)
            intL = GetMaxNum(parrSectionStats)
            ' The For bounds are fixed when the loop starts. intB only counts iterations while
            ' intSectionIdx is changed inside the body.
            intJ = intSectionIdx + intC
            intM = 0
            ' Runs exactly intC times. With intSectionIdx = 1 and intC = 7, the loop runs from 1
            ' to 7.
            For intB = intSectionIdx To intJ - 1
                lngErr = 0
                ' If reading the section fails, Resume Next continues inside this block. The
                ' lngErr test below catches that case.
                If .Section(intSectionIdx).Visible Then
                    '
                    '   Only process sections marked for printing.
                    '
                    If lngErr <> 2462 Then
                        '
                        '   No error occurred so far.
                        '
                        mstrSectionName = .Section(intSectionIdx).Name

                        ' intM is the running output section number, starting at 0. It is passed
                        ' here and also closes the block as "Section" plus that number.
                        PrintReportSection(intSectionIdx, intM)
                        intH = .Section(intSectionIdx).Controls.Count
                        PrintLine(3, "      NumControls     = " & intH)
                        If intH > 0 Then
                            PrintReportSectionControls(intSectionIdx, intH)
                        End If
                        PrintLine(3, "   EndProperty   ' Section" & LTrim(Str$(intM)))
                    Else
                        ' Reached when reading the section raised error 2462. The name then comes
                        ' from this index table, and the section is written with no controls, so
                        ' the section numbering stays unbroken.
                        Select Case intSectionIdx
                            Case Access.AcSection.acDetail
                                mstrSectionName = "Detail"
                            Case Access.AcSection.acHeader
                                mstrSectionName = "ReportHeader"
                            Case Access.AcSection.acFooter
                                mstrSectionName = "ReportFooter"
                            Case Access.AcSection.acPageHeader
                                mstrSectionName = "PageHeader"
                            Case Access.AcSection.acPageFooter
                                mstrSectionName = "PageFooter"
                            Case Access.AcSection.acGroupLevel1Header
                                mstrSectionName = "Group1Header"
                            Case Access.AcSection.acGroupLevel1Footer
                                mstrSectionName = "Group1Footer"
                            Case Access.AcSection.acGroupLevel2Header
                                mstrSectionName = "Group2Header"
                            Case Access.AcSection.acGroupLevel2Footer
                                mstrSectionName = "Group2Footer"
                            Case 9
                                mstrSectionName = "Group3Header"
                            Case 10
                                mstrSectionName = "Group3Footer"
                            Case 11
                                mstrSectionName = "Group4Header"
                            Case 12
                                mstrSectionName = "Group4Footer"
                        End Select

                        PrintReportSection(intSectionIdx, intM)
                        PrintLine(3, "      NumControls     = 0")
                        PrintLine(3, "   EndProperty   ' Section" & LTrim(Str$(intM)))
                    End If
                End If
                '
                '   Move on to the next Access section in print order.
                '
                Select Case intSectionIdx
                    ' Traced with intC = 7 and intL = 6, the order is 1, 3, 5, then 0 because 5 +
                    ' 2 >= 6, then 6, 4 and 2. Index 2, the report footer, has no case here and
                    ' stays put as the last section.
                    Case 1, 3           'Header, Page Header
                        intSectionIdx = intSectionIdx + 2
                    Case 5, 7, 9        'Group Headers
                        If intSectionIdx + 2 >= intL Then
                            intSectionIdx = 0
                        Else
                            intSectionIdx = intSectionIdx + 2
                        End If
                    Case 11             'Group4Hdr is highest section possible.
                        intSectionIdx = 0
                    ' From the detail section the walk jumps to the highest footer in use. With
                    ' five sections the group count picks the footer: 1 gives 6 and 4 gives 12.
                    ' Any count not listed falls back to the report footer, 2.
                    Case Access.AcSection.acDetail
                        If intC = 5 Then
                            Select Case intG
                                Case 1
                                    intSectionIdx = 6
                                Case 2
                                    intSectionIdx = 8
                                Case 3
                                    intSectionIdx = 10
                                Case 4
                                    intSectionIdx = 12
                            End Select
                        ElseIf intC = 7 Then
                            intSectionIdx = 6
                        ElseIf intC = 9 Then
                            intSectionIdx = 8
                        ElseIf intC = 11 Then
                            intSectionIdx = 10
                        ElseIf intC = 3 Then
                            intSectionIdx = Access.AcSection.acPageFooter
                        Else
                            intSectionIdx = 2
                        End If
                    ' Each footer steps down by two, to the next lower group footer, then the page
                    ' footer, then the report footer.
                    Case Access.AcSection.acPageFooter, 6, 8, 10, 12   'PageFooter, Group Footers
                        intSectionIdx = intSectionIdx - 2
                End Select
                intM = intM + 1
            Next

            '
            '   Finish up the DataReport detail and end the FORM module.
            '
            PrintLine(3, "End  ' Data Report " & mstrConvName)

        End With

        ' Clears the shared recordset arrays and zeroes the section list, so the next report
        ' starts empty.
        Erase marrRecordsetNames
        Erase parrRecordsets
        Array.Clear(parrSectionStats, 0, parrSectionStats.Length)

        Exit Sub
GetAccDataReportProps_Err:
        ' lngErr is stored before the Select so that the code resumed inside the loops can test
        ' for 2462.
        lngErr = Err.Number
        Select Case Err.Number
            Case 6
                mlngObjHeight = 32767
            ' Subscript (9) and unsupported-member (438) errors are ignored here along with the
            ' listed Access errors, so reading a missing section or property lets processing go
            ' on.
            Case 9, 438
            Case 2186, 2452, 2455, 2462, 2464, 2465, 2467
            Case Else
                MsgBox("GetAccDataReportProps() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select
        Resume Next
    End Sub

End Class
