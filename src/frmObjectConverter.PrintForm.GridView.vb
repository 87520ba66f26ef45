Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the data-access and layout code for the subform control named mstrObjName on mfrmCurr
    ''' as DataGridViewN. The parameter hides the field of the same name. Because it is ByRef, the
    ''' caller's variable is left holding the last control visited in the loop.
    ''' </summary>
    Public Sub PrintGridViewControlProps(ByRef mctlCurr As Object)
        Dim strObjName As String
        Dim strRecordSource As String
        Dim strRowSource As String
        Dim strResults As String
        Dim colIndex As Short
        Dim lngCount As Short
        Dim numGridView As Short
        strObjName = ""
        strRecordSource = ""
        strRowSource = ""
        strResults = ""
        lngCount = 0
        colIndex = 0
        numGridView = 0
        Dim width As Short = 0
        Dim height As Short = 0

        Err.Clear()
        ' From here on, any statement that fails is skipped and the next one runs, so the
        ' generated code is still written even when the subform or its record source cannot be
        ' read.
        On Error Resume Next
        ' Obtain the recordsource from the form.
        ' Place everything in a On Error handler in case RecordSource is not accessible
        mfrmSub = mfrmCurr.Controls(mstrObjName).Form
        strRecordSource = mfrmSub.RecordSource

        strRecordSource = Trim(strRecordSource)
        ' Strip out the table or query name.  In many cases, the recordsource will be "select ..." so we want to extarct ONLY
        ' the table or query name - IF the recordsource is only the TableName, we want to leave it alone.
        If UCase(Strings.Left(strRecordSource, 6)) = "SELECT" Or UCase(Strings.Left(strRecordSource, 6)) = "TRANSF" Then
            ' The SQL is written into a single-line string literal in the generated code, so line
            ' breaks must be removed first.
            strRecordSource = StripCRLF(strRecordSource)
            ' A double quote in the SQL would end the generated SelectCommand string literal
            ' early, so quoted SQL is passed through ReplaceDoubleQuotes. IIf evaluates both
            ' branches, so ReplaceDoubleQuotes is called even when no quote is present.
            strRecordSource = IIf(InStr(strRecordSource, Chr(34)) > 0, ReplaceDoubleQuotes(strRecordSource), strRecordSource)
            strRowSource = ExtractTableName(strRecordSource)
        Else
            strRowSource = strRecordSource
            ' A name containing a space is bracketed so the generated SELECT parses, for example
            ' Order Details becomes [Order Details].
            strRowSource = IIf(InStr(strRowSource, " ") <> 0, "[" & strRowSource & "]", strRowSource)
            ' This is just the table name or single quey name. Create a SELECT command for this.
            strRecordSource = "SELECT * FROM " & strRowSource
        End If
        ' This was the first GridView control found. Translate the control 
        ' name to a DatagridView name.
        mintNumGridViews = mintNumGridViews + 1
        ' The counter is copied once so that every generated identifier for this grid (connection,
        ' adapter, BindingSource, DataTable, DataGridView) shares one suffix and does not clash
        ' with earlier grids in the same output.
        numGridView = mintNumGridViews
        ' File number 3 must already be open for output before this is called.
        PrintLine(3, "'")
        PrintLine(3, "'" & "DataGridView" & numGridView & "" & "")
        PrintLine(3, "'")

        ' Data sources
        If mblnUseOdbc Then
            PrintLine(3, "    Dim" & " " & "odbcConn" & numGridView & " " & "As" & " " + "OdbcConnection")
            PrintLine(3, "    Dim" & " " & "dataAdapter" & numGridView & " " & "As" & " " + "New OdbcDataAdapter")
        Else
            PrintLine(3, "    Dim" & " " & "oleConn" & numGridView & " " & "As" & " " + "OleDbConnection")
            PrintLine(3, "    Dim" & " " & "dataAdapter" & numGridView & " " & "As" & " " + "New OleDbDataAdapter")
        End If

        PrintLine(3, "")
        PrintLine(3, "    ' Setup BindingSource that provides data for each control")
        PrintLine(3, "    Dim BindingSource" & numGridView & " As New BindingSource()")
        PrintLine(3, "")
        PrintLine(3, "    ' Populate a new data table and bind it to BindingSource")
        PrintLine(3, "    Dim dataTable" & numGridView & " " & "As" & " " + "New DataTable()")
        PrintLine(3, "")
        If mblnUseOdbc Then
            PrintLine(3, "    ' Provider to be used when working with ODBC Access (.accdb) database ")
            ' mstrInitDir is written verbatim into the generated connection string literal, so it
            ' must hold the path of the database file.
            PrintLine(3, "    odbcConn" & numGridView & " = " & "New" & " " + "OdbcConnection(""" & "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ=" & mstrInitDir & """)")
            PrintLine(3, "    odbcConn" & numGridView & ".Open()")
        Else
            PrintLine(3, "    ' Provider to be used when working with Access (.mdb) database")
            PrintLine(3, "    oleConn" & numGridView & " = " & "New" & " " + "OleDbConnection(""" & "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mstrInitDir & """)")
            PrintLine(3, "    oleConn" & numGridView & ".Open()")
        End If

        ' You want to do a Select * here to help protect against table column name changes.
        ' You do not want to have to create another GridView object for a query
        ' which selects the same fields in a different order.  Doing a Select * insures
        ' you will always get all of the columns.
        lngCount = mfrmSub.Form.Controls.Count - 1
        ' An empty control collection gives -1, so the loop body never runs.
        For colIndex = 0 To lngCount
            mctlCurr = mfrmSub.Form.Controls(colIndex)
            With mctlCurr
                strObjName = mfrmSub.Form.Controls(colIndex).Name
                strObjName = ChkObjName(strObjName)
                'note, if the gridview is first in the tab order, there can be no textbox or checkbox controls
                'thus, strResults will remain empty
                If .GetType.Name = "TextBoxClass" Or .GetType.Name = "CheckBoxClass" Then
                    If Len(strResults) Then
                        strResults = strResults & ", " & strObjName
                    Else
                        strResults = strObjName
                    End If
                End If

            End With
        Next
        If mblnUseOdbc Then
            PrintLine(3, "    " & "dataAdapter" & numGridView & ".SelectCommand = " & "New" & " " + "OdbcCommand(""" & strRecordSource & """, odbcConn" & numGridView & ")")
        Else
            PrintLine(3, "    " & "dataAdapter" & numGridView & ".SelectCommand = " & "New" & " " + "OleDbCommand(""" & strRecordSource & """, oleConn" & numGridView & ")")
        End If
        PrintLine(3, "    dataAdapter" & numGridView & ".Fill(dataTable" & numGridView & ")")
        PrintLine(3, "    BindingSource" & numGridView & ".DataSource = dataTable" & numGridView & "")
        PrintLine(3, "")

        With mctlCurr
            PrintLine(3, "    Me.DataGridView" & numGridView & ".DataSource = BindingSource" & numGridView & ".DataSource")
            ' To set the height and width of the GridView, you must first translate the 
            ' width and height (twips) into pixels by the following method.
            width = 0
            height = 0

            PrintLine(3, "    Me.DataGridView" & numGridView & ".Location       =  New System.Drawing.Point(" & width & "," & height & ")")

            ' Twips are converted to pixels by dividing by 13.5, for example a WindowWidth of 5400
            ' twips gives 5400 / 27 * 2 = 400 pixels. The result is stored in a Short, so a result
            ' above 32767 overflows. The error handler then skips the assignment and the size
            ' stays 0.
            width = ((mfrmSub.Form.WindowWidth) / (27)) * (2)
            height = ((mfrmSub.Form.WindowHeight) / (27)) * (2)

            PrintLine(3, "    Me.DataGridView" & numGridView & ".Size       =  New System.Drawing.Size(" & width & "," & height & ")")
            PrintLine(3, "    Me.DataGridView" & numGridView & ".ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize")
            PrintLine(3, "    Me.DataGridView" & numGridView & ".Name = " & """" & "DataGridView" & numGridView & """")
            PrintLine(3, "    Me.DataGridView" & numGridView & ".TabIndex = 0")
        End With

    End Sub

    ''' <summary>
    ''' Writes the same code for the current form's own record source. It always uses suffix 1 and
    ''' DataGridView1, and it does not advance mintNumGridViews.
    ''' </summary>
    Public Sub PrintFormGridViewProps()
        Dim strObjName As String
        Dim strRecordSource As String
        Dim strRowSource As String
        Dim strResults As String
        Dim colIndex As Short
        Dim lngCount As Short
        Dim numGridView As Short
        strObjName = ""
        strRecordSource = ""
        strRowSource = ""
        strResults = ""
        lngCount = 0
        colIndex = 0
        numGridView = 0
        Dim width As Short = 0
        Dim height As Short = 0
        Err.Clear()
        On Error Resume Next
        ' Leading and trailing spaces are trimmed so that the six-character prefix test and the
        ' bare table name both work.
        strRecordSource = Trim(mfrmCurr.RecordSource)
        ' This is most likely a form with a Gridview control on it.  This is not really input for the
        ' particular table. Strip object name out of recsource and use this name in the Datamember field.
        ' Strip out the table or query name.  In many cases, the recordsource will be "select ..." so we want to extract ONLY
        ' the table or query name - IF the recordsource is only the TableName, we want to leave it alone.

        If UCase(Strings.Left(strRecordSource, 6)) = "SELECT" Or UCase(Strings.Left(strRecordSource, 6)) = "TRANSF" Then
            strRecordSource = StripCRLF(strRecordSource)
            strRecordSource = IIf(InStr(strRecordSource, Chr(34)) > 0, ReplaceDoubleQuotes(strRecordSource), strRecordSource)
            strRowSource = ExtractTableName(strRecordSource)
        Else
            strRowSource = strRecordSource
            strRowSource = IIf(InStr(strRowSource, " ") <> 0, "[" & strRowSource & "]", strRowSource)
            ' This is just the table name or single quey name. Create a SELECT command for this.
            strRecordSource = "SELECT * FROM " & strRowSource
        End If
        PrintLine(3, "'")
        PrintLine(3, "'" & "DataGridView1")
        PrintLine(3, "'")

        ' Data sources
        If mblnUseOdbc Then
            PrintLine(3, "    Dim odbcConn1 As OdbcConnection")
            PrintLine(3, "    Dim dataAdapter1 As New OdbcDataAdapter")
        Else
            PrintLine(3, "    Dim oleConn1 As OleDbConnection")
            PrintLine(3, "    Dim dataAdapter1 As New OleDbDataAdapter")
        End If
        PrintLine(3, "")
        PrintLine(3, "    ' Setup BindingSource that provides data for each control")
        PrintLine(3, "    Dim BindingSource1 As New BindingSource()")
        PrintLine(3, "")
        PrintLine(3, "    ' Populate a new data table and bind it to BindingSource")
        PrintLine(3, "    Dim dataTable1 As New DataTable()")
        PrintLine(3, "")
        If mblnUseOdbc Then
            PrintLine(3, "    ' Provider to be used when working with ODBC Access (.accdb) database ")
            PrintLine(3, "    odbcConn1 = " & "New" & " " + "OdbcConnection(""" & "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ=" & mstrInitDir & """)")
            PrintLine(3, "    odbcConn1" & ".Open()")
        Else
            PrintLine(3, "    ' Provider to be used when working with Access (.mdb) database")
            ' mstrInitDir is embedded as the Data Source, in the same way as for the subform grid.
            PrintLine(3, "    oleConn1 = " & "New" & " " + "OleDbConnection(""" & "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mstrInitDir & """)")
            PrintLine(3, "    oleConn1" & ".Open()")
        End If
        ' You want to do a Select * here to help protect against table column name changes.
        ' You do not want to have to create another GridView object for a query
        ' which selects the same fields in a different order.  Doing a Select * insures
        ' you will always get all of the columns.
        lngCount = mfrmCurr.Controls.Count - 1
        For colIndex = 0 To lngCount
            mctlCurr = mfrmCurr.Controls(colIndex)
            With mctlCurr
                strObjName = .Controls(colIndex).Name
                strObjName = ChkObjName(strObjName)
                'note, if the gridview is first in the tab order, there can be no textbox or checkbox controls
                'thus, strResults will remain empty
                If .GetType.Name = "TextBoxClass" Or .GetType.Name = "CheckBoxClass" Then
                    If Len(strResults) Then
                        strResults = strResults & ", " & strObjName
                    Else
                        strResults = strObjName
                    End If
                End If

            End With
        Next

        If mblnUseOdbc Then
            PrintLine(3, "    dataAdapter1.SelectCommand = " & "New" & " " + "OdbcCommand(""" & strRecordSource & """" & ", odbcConn1)")
        Else
            PrintLine(3, "    dataAdapter1.SelectCommand = " & "New" & " " + "OleDbCommand(""" & strRecordSource & """" & ", oleConn1)")
        End If
        PrintLine(3, "    dataAdapter1.Fill(dataTable1)")
        PrintLine(3, "    BindingSource1.DataSource = dataTable1")
        PrintLine(3, "")

        With mctlCurr
            PrintLine(3, "    Me.DataGridView1.DataSource = BindingSource1.DataSource")
            ' To set the height and width of the GridView, you must first translate the 
            ' width and height (twips) into pixels by the following method.
            width = 0
            height = 0

            PrintLine(3, "    Me.DataGridView1.Location = New System.Drawing.Point(" & width & "," & height & ")")

            ' This uses the same conversion as the subform grid, less 2 pixels, for example 5400
            ' twips gives 400 - 2 = 398.
            width = ((mfrmCurr.WindowWidth) / (27)) * (2) - 2
            height = ((mfrmCurr.WindowHeight) / (27)) * (2) - 2

            PrintLine(3, "    Me.DataGridView1.Size = New System.Drawing.Size(" & width & "," & height & ")")
            PrintLine(3, "    Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize")
            PrintLine(3, "    Me.DataGridView1.Name = " & """" & "DataGridView1" & """")
            PrintLine(3, "    Me.DataGridView1.TabIndex = 0")
        End With

    End Sub

End Class
