Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop


Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Writes the designer text to file number 1, which must already be open, and closes it at the
	''' end. Errors never abort the run, so it reaches the end and returns True.
	''' </summary>
	Public Function GetDesignerReportProps() As Boolean
		
		Dim strTag As String
		Dim strFrmHdrTag As String
		Dim strFrmPgHdr As String
		Dim strFrmDetail As String
		Dim strFrmPgFtr As String
		Dim strFrmFooter As String
		Dim strGroupLevel1Ftr As String
		Dim strGroupLevel2Ftr As String
		Dim strGroupLevel3Ftr As String
		Dim strGroupLevel4Ftr As String
		Dim strRptRecordSrc As String
		Dim strSQL As String
		Dim strFields As String
		Dim strProp As String
		Dim strName As String
		Dim strSectionName As String
		Dim strParentTable As String
		Dim strLine As String
        Dim lngProp As Object = Nothing
        Dim lngErr As Integer
		Dim qdfCurr As DAO.QueryDef
		Dim DAOfld As DAO.Field
		Dim rel As DAO.Relation
		Dim rst As DAO.Recordset
		Dim strWhere As String
		Dim intCounter As Short
		Dim intRptSections As Short
		Dim intTmpPos1 As Short
		Dim intRecordset As Short
		Dim intTmpPos3 As Short
		Dim intPos As Short
		Dim intParentTableType As Short
		Dim intTableOrQuery As Short
		Dim intNumFields As Short
		Dim intLevel As Short
		Dim intNumRecordsets As Short
		Dim intRelationCount As Short
		Dim intTmpRelCnt As Short
		Dim blnFormFound As Boolean
		Dim blnExtractSQL As Boolean
		
		strLine = ""
        strFrmHdrTag = ""
		strSQL = ""
		strSectionName = ""
		strWhere = ""
		strTag = ""
        lngErr = 0
        intCounter = 0
		intRptSections = 0
		intTmpPos1 = 0
		intRecordset = 0
		intTmpPos3 = 0
		intPos = 0
		intTableOrQuery = 0
		intNumFields = 0
		intLevel = 0
		intRelationCount = 0
        intTmpRelCnt = 0
		blnFormFound = False
		blnExtractSQL = False
		
        ReDim marrRecordsetNames(1)
		
        Err.Clear()
		On Error GoTo ProcErr
		
        mblnExtractSQL = False
		mblnParamQry = False
        strParentTable = ""
        strFields = ""
		strName = ""
		strProp = ""
		
		With mrptCurr
            mintFrmHdr = 0
            mintFrmPgHdr = 0
            mintFrmDetail = 0
            mintFrmPgFtr = 0
            mintFrmFooter = 0
            mintGroupLevel1Hdr = 0
            mintGroupLevel2Hdr = 0
            mintGroupLevel3Hdr = 0
            mintGroupLevel4Hdr = 0
            mintGroupLevel1Ftr = 0
            mintGroupLevel2Ftr = 0
            mintGroupLevel3Ftr = 0
            mintGroupLevel4Ftr = 0

            mintFrmHdr = .Section(Access.AcSection.acHeader).Height     'Form Header Section
            mintFrmPgHdr = .Section(Access.AcSection.acPageHeader).Height   'Page Header
            mintGroupLevel1Hdr = .Section(Access.AcSection.acGroupLevel1Header).Height   'Group Level 1 Header
            mintGroupLevel2Hdr = .Section(Access.AcSection.acGroupLevel2Header).Height   'Group Level 2 Header
            mintGroupLevel3Hdr = .Section(9).Height   'Group Level 3 Header
            mintGroupLevel4Hdr = .Section(11).Height   'Group Level 4 Header
            mintFrmDetail = .Section(Access.AcSection.acDetail).Height     'Form Detail Section
            mintGroupLevel1Ftr = .Section(Access.AcSection.acGroupLevel1Footer).Height   'Group Level 1 Footer
            mintGroupLevel2Ftr = .Section(Access.AcSection.acGroupLevel2Footer).Height   'Group Level 2 Footer
            mintGroupLevel3Ftr = .Section(10).Height   'Group Level 3 Footer
            mintGroupLevel4Ftr = .Section(12).Height   'Group Level 4 Footer
            mintFrmPgFtr = .Section(Access.AcSection.acPageFooter).Height   'Form Page Footer
            mintFrmFooter = .Section(Access.AcSection.acFooter).Height   'Form Footer

            ' Section heights are summed in twips plus a 120 margin, then capped at 11520 (8
            ' inches). Example: sections of 720, 360 and 2880 give 4080.
            mlngObjHeight = (mintFrmHdr + mintFrmPgHdr + mintGroupLevel1Hdr + mintGroupLevel2Hdr + mintGroupLevel3Hdr + mintGroupLevel4Hdr + mintFrmDetail + mintGroupLevel1Ftr + mintGroupLevel2Ftr + mintGroupLevel3Ftr + mintGroupLevel4Ftr + mintFrmPgFtr + mintFrmFooter) + 120
            If mlngObjHeight > 11520 Then
                mlngObjHeight = 11520
            End If

            PrintLine(1, "VERSION 5.00")
            PrintLine(1, "Begin {C0E45035-5775-11D0-B388-00A0C9055D8E} de" + mstrConvName)
            mstrDesignerName = "de" + mstrConvName + ".dsr"
            PrintLine(1, "   ClientHeight     = " & CStr(mlngObjHeight))
            PrintLine(1, "   ClientLeft       = 0")
            PrintLine(1, "   ClientTop        = 0")
            ' Width is capped at 11520; the extent adds 840 unless the width is above 15360.
            ' Example: a width of 9000 writes 9000 and 9840.
            PrintLine(1, "   ClientWidth      = " & IIf(.Width > 11520, 11520, .Width))
            PrintLine(1, "   _ExtentX         = " & IIf(.Width > 15360, 15360, .Width + 840))
            ' Extent height is the client height plus 840, so at most 12360.
            PrintLine(1, "   _ExtentY         = " & CStr(mlngObjHeight + 840))
            PrintLine(1, "   FolderFlags      = 7")
            PrintLine(1, "   TypeInfoCookie   = 0")
            PrintLine(1, "   Version          = 4")
            PrintLine(1, "   NumConnections   = 1")
            PrintLine(1, "   BeginProperty Connection1")
            PrintLine(1, "      ConnectionName   = ""Connection1""")
            PrintLine(1, "      ConnDispID       = 1001")
            ' 1 for SQL text, 2 for an empty source, 3 for a named table or query; the SQL branch
            ' below replaces 1 with 3.
            intPos = IIf(UCase(VB.Left(.RecordSource, 6)) = "SELECT" Or UCase(VB.Left(.RecordSource, 6)) = "TRANSF", 1, IIf(IsDBNull(.RecordSource) Or Len(.RecordSource) = 0, 2, 3))
            If (Not Len(VB.Trim(.RecordSource)) = 0) And (Not (UCase(VB.Left(.RecordSource, 6)) = "SELECT" Or UCase(VB.Left(.RecordSource, 6)) = "TRANSF")) Then
                strSQL = .RecordSource
                intTableOrQuery = TableOrQuery(strSQL)
                If intTableOrQuery = 0 Then
                    'ActiveConnection is a query.
                    strFields = ExtractSQL(strSQL)
                    ' A PARAMETERS header marks a parameter query: CommandType becomes 1 and
                    ' SourceOfData 3.
                    If VB.Left(strFields, 10) = "PARAMETERS" Then
                        strFields = ExtractSQLParams(strFields)
                        strProp = strFields
                        intPos = 3
                        mblnParamQry = True
                    Else
                        ' When the query's SQL refers to a form, strProp keeps only the text before
                        ' the first WHERE found, trying upper, title and lower case in that order,
                        ' or the whole text when there is no WHERE.
                        If InStr(strFields, "FORMS") Or InStr(strFields, "Forms") Or InStr(strFields, "forms") Or InStr(strFields, "!") Then
                            If InStr(strFields, "WHERE ") Then
                                strWhere = VB.Mid(strFields, InStr(strFields, "WHERE "), 5)
                            ElseIf InStr(strFields, "Where ") Then
                                strWhere = VB.Mid(strFields, InStr(strFields, "Where "), 5)
                            ElseIf InStr(strFields, "where ") Then
                                strWhere = VB.Mid(strFields, InStr(strFields, "where "), 5)
                            Else
                                strWhere = ""
                            End If
                            If Len(strWhere) Then strProp = Mid(strFields, 1, InStr(strFields, strWhere) - 1) Else strProp = strFields
                        Else
                            strProp = .RecordSource
                        End If
                    End If
                Else
                    strProp = .RecordSource
                End If
            ElseIf UCase(VB.Left(.RecordSource, 6)) = "SELECT" Or UCase(VB.Left(.RecordSource, 6)) = "TRANSF" Then
                intPos = 3
                strProp = .RecordSource
                blnExtractSQL = True
            End If
            PrintLine(1, "      SourceOfData     = " & intPos)
            strLine = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & mstrDbPath
            PrintLine(1, "      ConnectionSource = """ & strLine & """")
            PrintLine(1, "      QuoteChar        = 96")
            PrintLine(1, "      SeparatorChar    = 46")

            If blnExtractSQL Then
                intNumRecordsets = GetRecordsetSourceTables(CStr(.RecordSource))
                ' On the first empty entry the table list is thrown away and the SQL is parsed
                ' again; mblnExtractSQL then switches the relation output below to a self-link on
                ' the first field.
                For intTmpPos1 = 0 To (intNumRecordsets - 1)
                    If Len(parrRecordsets(intTmpPos1)) = 0 Then
                        Erase parrRecordsets
                        strFields = ExtractSQL(strProp)
                        intNumRecordsets = GetSQLRecordsetInfo(strFields)
                        mblnExtractSQL = True
                        Exit For
                    End If
                Next intTmpPos1
            Else
                ' A named table or query always yields a single recordset.
                intNumRecordsets = 1
            End If

            PrintLine(1, "   NumRecordsets   = " & intNumRecordsets)

            For intRecordset = 0 To (intNumRecordsets - 1)
                If blnExtractSQL Then
                    strSQL = parrRecordsets(intRecordset)
                    strName = "Command" & VB.LTrim(Str(intRecordset + 1))
                Else
                    strName = ChkObjName(CStr(.RecordSource))
                End If
                marrRecordsetNames(intRecordset) = strName
                ' The array grows by one after each name, so the next index is always in range;
                ' one spare slot stays at the end.
                ReDim Preserve marrRecordsetNames(UBound(marrRecordsetNames) + 1)
                PrintLine(1, "   BeginProperty Recordset" & VB.LTrim(Str(intRecordset + 1)))
                PrintLine(1, "      CommandName     = """ & strName & """")
                PrintLine(1, "      CommDispId      = 1002")
                PrintLine(1, "      RsDispId        = 1003")

                PrintLine(1, "      CommandText     = """ & strProp & """")
                PrintLine(1, "      ActiveConnectionName= ""Connection1""")
                ' CommandType is 1 for SQL text or a parameter query, else 2. dbObjectType is 2
                ' only when TableOrQuery returned 0, which also holds for SQL sources because
                ' intTableOrQuery keeps its initial 0.
                PrintLine(1, "      CommandType     = " & IIf(blnExtractSQL Or mblnParamQry, 1, 2))
                PrintLine(1, "      dbObjectType    = " & IIf(intTableOrQuery = 0, 2, 1))
                ' Only the first recordset carries the report groups; every later one is written
                ' as a child with a parent command.
                If intRecordset = 0 Then
                    intLevel = CountReportGroups(mrptCurr)
                    If intLevel > 0 Then
                        Call GetReportGroupNames(mrptCurr)
                        ' Or 0 leaves the length unchanged, so any non-empty first group name is
                        ' used; an empty one yields just "_Grouping".
                        pstrGroupingName = IIf(Len(parrGroupNames(intRecordset)) Or 0, parrGroupNames(intRecordset), "")
                        pstrGroupingName = ChkObjName(pstrGroupingName)
                        pstrGroupingName = pstrGroupingName & "_Grouping"
                        PrintLine(1, "      GroupingName    = """ & pstrGroupingName & """")
                    End If
                Else
                    ' The second recordset always hangs off the first. Later ones take the
                    ' ForeignTable of the first relation whose Table equals their name or whose
                    ' name contains it, and fall back to the first recordset when that is
                    ' empty or themselves. strParentTable is not cleared between passes.
                    If intRecordset = 1 Then
                        strParentTable = marrRecordsetNames(0)
                    Else
                        strSQL = marrRecordsetNames(intRecordset)
                        For Each rel In mdbsCurr.Relations
                            With rel
                                If .Table = strSQL Or InStr(.Name, strSQL) Then
                                    strParentTable = .ForeignTable
                                    Exit For
                                End If
                            End With
                        Next rel
                        If strParentTable = strSQL Or Len(strParentTable) = 0 Then
                            strParentTable = marrRecordsetNames(0)
                        End If
                    End If
                    PrintLine(1, "      ParentCommandName= """ & strParentTable & """")
                End If
                ' A recordset with an empty source gets only its Begin and End lines, with no
                ' fields, groups or relations.
                If Len(strSQL) Then
                    If intTableOrQuery = 0 Then  'Query
                        If blnExtractSQL Then
                            strSQL = IIf(parrRecordsets(intRecordset) = "QUERY", .RecordSource, parrRecordsets(intRecordset))
                            rst = mdbsCurr.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            ' The handler stores the error number in lngErr and resumes here, so a
                            ' 3061 from the OpenRecordset above shows up in this test; the SQL is
                            ' then reopened through a temporary QueryDef after GetQueryParams runs.
                            If lngErr = 3061 Then 'THE SELECTED QUERY HAS ONE OR MORE PARAMETERS THAT HAVE NOT BEEN ASSIGNED VALUES.
                                lngErr = 0
                                qdfCurr = mdbsCurr.CreateQueryDef("", strSQL)   'Must open this recordset, not just execute iT!
                                Call GetQueryParams(qdfCurr)
                                With qdfCurr    'Goes through the ITERATION of QDF's parameters.
                                    rst = .OpenRecordset()
                                    .Close()
                                End With
                            End If
                        Else
                            qdfCurr = mdbsCurr.QueryDefs(strSQL)   'Must open this recordset, not just execute iT!
                            Call GetQueryParams(qdfCurr)
                            With qdfCurr    'Goes through the ITERATION of QDF's parameters.
                                rst = .OpenRecordset()
                                .Close()
                            End With
                        End If
                    Else
                        rst = mdbsCurr.OpenRecordset(strSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    End If
                    With rst
                        ' Size and the DAO Type code are written as read; Precision and Scale are
                        ' always 0 and Caption repeats the name.
                        intNumFields = .Fields.Count
                        PrintLine(1, "      NumFields       = " & intNumFields)
                        If intNumFields > 0 Then
                            intPos = 1
                            For Each DAOfld In .Fields
                                With DAOfld
                                    PrintLine(1, "      BeginProperty Field" & VB.LTrim(Str(intPos)))
                                    PrintLine(1, "         Precision    = 0")
                                    PrintLine(1, "         Size         = " & .Size)
                                    PrintLine(1, "         Scale        = 0")
                                    PrintLine(1, "         Type         = " & .Type)
                                    PrintLine(1, "         Name         = """ & .Name & """")
                                    PrintLine(1, "         Caption      = """ & .Name & """")
                                    PrintLine(1, "      EndProperty   ' Field" & VB.LTrim(Str(intPos)))
                                End With
                                intPos = intPos + 1
                            Next DAOfld
                        End If
                        If intRecordset = 0 Then
                            PrintLine(1, "      NumGroups       = " & intLevel)
                        Else
                            PrintLine(1, "      NumGroups       = 0")
                        End If

                        If intRecordset = 0 Then
                            If intLevel > 0 Then
                                For intPos = 1 To intLevel
                                    strFields = parrGroupNames(intPos - 1)
                                    ' A group expression starting with "=" is cut to the text
                                    ' between its first [ and first ]. Example: =Year([OrderDate])
                                    ' becomes OrderDate.
                                    If VB.Left(strFields, 1) = "=" Then
                                        intTmpPos1 = InStr(strFields, "[") + 1
                                        intTmpPos3 = InStr(strFields, "]")
                                        strFields = Mid(strFields, intTmpPos1, intTmpPos3 - intTmpPos1)
                                    End If
                                    PrintLine(1, "      BeginProperty Grouping" & VB.LTrim(Str(intPos)))
                                    PrintLine(1, "         Precision    = 0")
                                    PrintLine(1, "         Size         = 0")
                                    PrintLine(1, "         Scale        = 0")
                                    PrintLine(1, "         Type         = 200")
                                    PrintLine(1, "         Name         = """ & strFields & """")
                                    PrintLine(1, "         Caption      = """ & strFields & """")
                                    PrintLine(1, "      EndProperty   ' Grouping" & VB.LTrim(Str(intPos)))
                                Next intPos
                            End If
                        End If

                        PrintLine(1, "      ParamCount      = 0")
                        If intRecordset > 0 Then
                            PrintLine(1, "      CommandParent   = """ & strParentTable & """")
                            ' The count is the field count of the first relation of this recordset,
                            ' matched as in the Relation blocks below; with none it stays 0 and no
                            ' Relation block is written.
                            intRelationCount = 0
                            For Each rel In mdbsCurr.Relations
                                With rel
                                    If .Table = strSQL Or InStr(.Name, strSQL) Then
                                        intRelationCount = .Fields.Count
                                        Exit For
                                    End If
                                End With
                            Next rel
                        Else
                            PrintLine(1, "      CommandParent   = """"")
                        End If
                        PrintLine(1, "      RelationCount   = " & intRelationCount)

                        If intRecordset > 0 Then
                            If intRelationCount > 0 Then
                                intPos = 1
                                ' SQL-parsed recordsets get one relation linking the first field
                                ' of this recordset to itself by name.
                                If mblnExtractSQL Then
                                    PrintLine(1, "      BeginProperty Relation" & VB.LTrim(Str(intPos)))
                                    PrintLine(1, "         ParentField  = """ & rst.Fields(0).Name & """")
                                    PrintLine(1, "         ChildField   = """ & rst.Fields(0).Name & """")
                                    PrintLine(1, "         ParentType   = 0")
                                    PrintLine(1, "         ChildType    = 0")
                                    PrintLine(1, "      EndProperty   ' Relation" & VB.LTrim(Str(intPos)))
                                Else
                                    For Each rel In mdbsCurr.Relations
                                        With rel
                                            ' A matching relation supplies its first field pair;
                                            ' otherwise the recordset's first field is used on
                                            ' both sides.
                                            If .Table = strSQL Or InStr(.Name, strSQL) Then
                                                PrintLine(1, "      BeginProperty Relation" & VB.LTrim(Str(intPos)))
                                                PrintLine(1, "         ParentField  = """ & .Fields(0).Name & """")
                                                PrintLine(1, "         ChildField   = """ & .Fields(0).ForeignName & """")
                                                PrintLine(1, "         ParentType   = 0")
                                                PrintLine(1, "         ChildType    = 0")
                                            Else
                                                PrintLine(1, "      BeginProperty Relation" & VB.LTrim(Str(intPos)))
                                                PrintLine(1, "         ParentField  = """ & rst.Fields(0).Name & """")
                                                PrintLine(1, "         ChildField   = """ & rst.Fields(0).Name & """")
                                                PrintLine(1, "         ParentType   = 0")
                                                PrintLine(1, "         ChildType    = 0")
                                            End If
                                            PrintLine(1, "      EndProperty   ' Relation" & VB.LTrim(Str(intPos)))
                                            intPos = intPos + 1
                                            ' Stops once intRelationCount Relation blocks are written.
                                            If intRelationCount < intPos Then Exit For
                                        End With
                                    Next rel
                                End If
                            End If
                        End If
                        PrintLine(1, "      AggregateCount  = 0")
                        ' Each recordset is closed before the next one is opened into rst.
                        .Close()
                    End With
                End If
                PrintLine(1, "   EndProperty  'Recordset" & VB.LTrim(Str(intRecordset + 1)))
            Next intRecordset

            PrintLine(1, "End  ' Report Designer de" & mstrConvName)

        End With    'ACCESS REPORT OBJECT

		' File number 1 is closed here; a caller reusing it must reopen it.
		FileClose(1)
        GetDesignerReportProps = True

		Exit Function
		
ProcErr: 
		' lngErr must be set before Resume Next, because the parameter check after OpenRecordset
		' reads it once control returns.
		lngErr = Err.Number
		Select Case Err.Number
			' When the overflow comes from the height sum, Resume Next continues at the cap test,
			' so the 32767 set here ends as 11520.
			Case 6 'Overflow caused by the large sizes of some of
				'       our reports...if this happens, then let's just
				'       set the size to maximum (32767 VB .0000625").
				mlngObjHeight = 32767
			' These errors are skipped silently; 3061 is still left in lngErr for the parameter
			' check.
			Case 9, 91, 92, 438, 2186, 2452, 2455, 2462, 2464, 2465, 2467, 3061, 3078, 3265
				'9: Out of range
				'91: Object variable or With block variable not set
				'92: For loop not initialized
				'438: Object does not support this property or method
				'2186: Setting a form one puts focus on to does not work.
				'2452: Unable to find the specified form module.
				'2455: Specified field can be constructed from field
				'   values in more than one table or query.
				'       Include field's table or query in query's FROM
				'       clause, then try again.
				'2462:  Form/report name is not a string expression or the
				'   name of an existing form.
				'2464: Specified type conflicts with data in use.
				'2465: Can't find the field '1' referred to in the name
				'3061: Query has parameters.
				'3078: Specified table name is not defined in USE, FROM,
				'   or INTO clause of SQL query.
			Case 3044
				' Flags the failure for the caller and resumes directly, before the shared Resume
				' Next.
				mblnAttachErr = True
				Resume Next
			Case Else
				' The message does not stop the run; execution resumes after the failing
				' statement.
				MsgBox("GetDesignerReportProps() - Error #" & CStr(Err.Number) & vbNewLine & ErrorToString, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
		End Select
		' Every handled error continues with the statement after the failing one, so the run never
		' stops early; a failed step can leave one block short while later lines are still
		' written.
		Resume Next
	End Function
End Class
