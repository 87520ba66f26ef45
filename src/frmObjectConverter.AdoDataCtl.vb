Imports ADODB.CommandTypeEnum
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

    '**********************************************************************************************
    'Name: CreateAdoDataCtl
    'Parameters: frmCurr = active form (can be a container or data repeater too)
    'Purpose: create adodata ctls in the tabctl
    '**********************************************************************************************
    Public Sub CreateAdoDataCtl(ByRef frmCurr As Object)


        Dim strAdoName As String = ""       'Adodc ctl name
        Dim strRecSrc As String = ""        'Record source of adodc ctl
        Dim strConnect As String = ""       'Connect string

        Dim intCmdType As Short = 0         'Command type
        Dim intBound As Short = 0           'Record bound?
        Dim intLeft As Integer = 0          'Left coordinate
        Dim intTop As Integer = 0           'Top coordinate

        'Init
        mintNumAdoCtls = mintNumAdoCtls + 1
        ' The counter rises before naming, so the first control is Adodc1. LTrim drops the leading
        ' space Str adds.
        strAdoName = "Adodc" & LTrim(Str(mintNumAdoCtls))

        Err.Clear()

        On Error GoTo HandleErr

        mstrNumSpcs = Space(3)

        ' File number 1 must already be open for output.
        PrintLine(1, mstrNumSpcs & "   Begin MSAdodcLib.Adodc " & strAdoName)
        PrintLine(1, mstrNumSpcs & "      Caption           = """ & strAdoName & """")

        If mblnInTabCtl Then
            intCmdType = IIf(UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) = "SELECT" _
            Or UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) = "TRANSF", 1, _
            IIf((IsDBNull(frmCurr.RecordSource) Or Len(frmCurr.RecordSource) = 0), adCmdUnknown, adCmdTable))
        Else
            With frmCurr
                If mblnDataRepeater = True Then
                    intCmdType = IIf(UCase(Microsoft.VisualBasic.Left(.RecordSource, 6)) = "SELECT" _
                    Or UCase(Microsoft.VisualBasic.Left(.RecordSource, 6)) = "TRANSF", 1, _
                    IIf((IsDBNull(.RecordSource) Or Len(.RecordSource) = 0), adCmdUnknown, adCmdText))
                Else
                    intCmdType = IIf(UCase(Microsoft.VisualBasic.Left(.RecordSource, 6)) = "SELECT" _
                    Or UCase(Microsoft.VisualBasic.Left(.RecordSource, 6)) = "TRANSF", 1, _
                    IIf((IsDBNull(.RecordSource) Or Len(.RecordSource) = 0), adCmdUnknown, adCmdTable))
                End If
            End With
        End If

        ' This overrides the type chosen above. A name that TableOrQuery returns 0 for is treated
        ' as a command and passed through ExtractSQL.
        If Len(Trim(frmCurr.RecordSource)) <> 0 And _
        (UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) <> "SELECT" And _
        UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) <> "TRANSF") Then
            strRecSrc = frmCurr.RecordSource 'table
            intBound = TableOrQuery(strRecSrc)
            If intBound = 0 Then    'not table or query 'assume command
                intCmdType = adCmdText
                strRecSrc = ExtractSQL(strRecSrc)
            Else    'table or query
                strRecSrc = frmCurr.RecordSource    'no select eg. table name
            End If
        ElseIf UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) = "SELECT" Or _
        UCase(Microsoft.VisualBasic.Left(frmCurr.RecordSource, 6)) = "TRANSF" Then
            intCmdType = adCmdText    'command
            strRecSrc = frmCurr.RecordSource    'command
        End If

        PrintLine(1, mstrNumSpcs & "      CommandType       = " & intCmdType)

        strConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & mstrDbPath

        PrintLine(1, mstrNumSpcs & "      Connect           = """ & strConnect & """")
        PrintLine(1, mstrNumSpcs & "      Height            = " & DATA_CTL_HEIGHT)

        ' Each control gets a 1440-twip slot, counted together with data-bound controls. For
        ' example, 2 bound controls and 1 Adodc give (2+1)*1440-1440 = 2880. A slot that would
        ' pass the right edge wraps to 60 in a tab and to 0 on a form.
        intLeft = ((mlngNumDataCtls + mintNumAdoCtls) * 1440) - 1440
        If mblnInTabCtl Then
            If intLeft + 1440 > mintTabWidth Then intLeft = 60
        Else
            If intLeft + 1440 > frmCurr.Width Then intLeft = 0
        End If
        PrintLine(1, mstrNumSpcs & "      Left              = " & intLeft)

        'SQL statements
        If UCase(Microsoft.VisualBasic.Left(strRecSrc, 6)) = "SELECT" Or _
        UCase(Microsoft.VisualBasic.Left(strRecSrc, 6)) = "TRANSF" Then
            ' The source is written on one line inside double quotes, so line breaks and embedded
            ' quotes must be handled first.
            strRecSrc = StripCRLF(strRecSrc)
            strRecSrc = IIf(InStr(strRecSrc, """") > 0, _
            ReplaceDoubleQuotes(strRecSrc), strRecSrc)
        ElseIf mblnDataRepeater And Len(strRecSrc) Then   'for data repeaters only
            strRecSrc = "SELECT * FROM " & strRecSrc
        End If

        ' This runs after the wrap so the sort also applies to the generated SELECT. It is skipped
        ' when ORDER BY is already present, and for a source that is not a command, such as a
        ' table name sent as a table.
        If Len(frmCurr.OrderBy) Then
            If InStr(strRecSrc, "ORDER BY") = 0 And intCmdType = adCmdText Then
                strRecSrc = strRecSrc & " ORDER BY " & frmCurr.OrderBy
            End If
        End If

        PrintLine(1, mstrNumSpcs & "    RecordSource      = """ & strRecSrc & """")
        'Height of active form - 330 to fix snag of taller ctls
        intTop = IIf(mblnInTabCtl, mlngObjHeight - 300, mlngObjHeight - 330)
        PrintLine(1, mstrNumSpcs & "      Top               = " & intTop)
        PrintLine(1, mstrNumSpcs & "      Width             = " & DATA_CTL_WIDTH)
        PrintLine(1, mstrNumSpcs & "   End   '" & strAdoName)
        Exit Sub

' Resume Next continues after the failing line, so the block can still be closed with partial
' values.
HandleErr:
        MsgBox("CreateAdoDataCtl() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next
    End Sub
End Class
