' Generates the source text of a VB.NET form class from the Access form held in mfrmCurr.
' SetupDesignerName derives the converted name, deletes any earlier output file and opens file
' number 1 for appending. GetAccFormProps writes the class header and, when mblnDataCtl is set,
' data access fields and a Load handler to file 1. PrintAccFormProps writes form-level designer
' statements to file number 3, which must already be open. The methods share module-level state
' (mfrmCurr, mctlCurr, mstrConvName, mlngObjHeight and the option flags). Their error handlers
' resume at the next statement, so a failing step is skipped rather than ending the output.
Option Strict Off
Option Explicit On

Imports Scripting
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	'**********************************************************
	' The following variables are used to store control or
	' form-based properties stored in Access forms.
	' The values stored will be used when creating a VB Form
	' with similar layout and content.
	'**********************************************************

	' Number of controls that are bound to DataControl recordsource
	
	Public Sub SetupDesignerName(ByRef strObjName As String)
		
		Dim i As Short
		Dim strTmpFile, strValue As String
		
		i = 0
		strTmpFile = ""
		
		' Any runtime error below jumps to the handler at the end, which reports it and then
		' resumes with the following statement.
		On Error GoTo SetupDesignerName_Err
		
		' Counters are reset here so that counts from a previously converted object do not carry
		' over into this one.
		mlngNumDataCtls = 0
		mintNumAdoCtls = 0
		
		'*********************************************
		' Strip off any leading/trailing spaces
		'*********************************************
		mstrAcObjName = Trim(strObjName)
		
		' Defines the control/form name that will be used. If the control name contains
		' any reserved VB words, the control name will be appended with "_cvt" to prevent
		' an "Ambiguous name detected" error when the Form is launched. Looks for VB
		' reserved words that are contained in the Access control/frm name.
		mstrConvName = mstrAcObjName
		mstrConvName = ChkObjName(mstrConvName)
		
		'**********************************************
		' Need Object Name to create the designer file name
		'**********************************************
		mstrVbFrmName = Trim(VB.Left(mstrConvName, VB.Len(mstrConvName))) & ".dsr"
		
		'************************************************************
		' Delete the designer file if it already exists in
		' the VB Destination Directory ...
		'************************************************************
		strTmpFile = mstrVbDestDir & "de" & mstrVbFrmName
		' Dir returns an empty string when no file matches, so a non-zero length means an earlier
		' output exists. Removing it lets the Append open below start from an empty file.
		If VB.Len(Dir(strTmpFile)) > 0 Then
			Kill(strTmpFile)
		End If
		
		pstrCnvFrm = mstrVbFrmName
		' The path is rebuilt from pstrCnvFrm, giving the same "de"-prefixed path that was just
		' deleted.
		strTmpFile = mstrVbDestDir & "de" & pstrCnvFrm
		
		' Open file for writing
        FileOpen(1, strTmpFile, OpenMode.Append)

		' Leaves the method before the error handler on the normal path.
		Exit Sub
		
SetupDesignerName_Err: 
		' Error 55 (file already open) is passed over without a message. Every other error is
		' shown to the user.
		If Err.Number <> 55 Then
			MsgBox("SetupDesignerName() - Error #" & CStr(Err.Number) & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
		End If
		
		' Resuming at the next statement means a failed Kill still lets the file open proceed.
		Resume Next
    End Sub
	
    ''' <summary>
    ''' Writes the start of the generated class to file 1, so SetupDesignerName must have opened
    ''' that file first. When the form is data-bound, it also emits connection fields and a Load
    ''' handler that binds controls to the form's record source.
    ''' </summary>
    Public Sub GetAccFormProps()

        Dim lngTopDeclaration, vbControlColorValue As Short
        Dim i, j As Short
        Dim strCommand, strUseTable, strTmp As String

        Dim strTmpFile As String
        strCommand = ""
        strUseTable = ""
        strTmpFile = ""
        j = 0
        i = 0
        lngTopDeclaration = 0
        vbControlColorValue = 0

        On Error GoTo GetAccFormProps_Err

        With mfrmCurr
            ' The height clamp just below works on mlngObjHeight as it stands after
            ' CalcFormHeight.
            CalcFormHeight()
            ' Added to remove blank space at bottom of form.
            ' If the calculation mlngObjHeight is > Max Height of a VB form, set
            ' form height to be VB's max (22" = 11,520).
            If mlngObjHeight > MAX_VB_FORM_HEIGHT Then
                mlngObjHeight = MAX_VB_FORM_HEIGHT
            End If
            ' Header lines are written in source-file order. The data Imports line appears only
            ' for data-bound forms and names the ODBC or OleDb namespace, matching the types used
            ' in the declarations further down.
            PrintLine(1, "Option Strict Off")
            PrintLine(1, "Option Explicit On")
            PrintLine(1, "Imports Microsoft.Office.Interop")
            If mblnDataCtl Then
                If mblnUseOdbc Then
                    PrintLine(1, "Imports System.Data.odbc")
                Else
                    PrintLine(1, "Imports System.Data.OleDb")
                End If
            End If
            PrintLine(1, "Friend Class " & mstrConvName)
            PrintLine(1, "    Inherits System.Windows.Forms.Form")
            If mblnDataCtl Then
                '''''''''''''''''''''''''
                ' Extract Table Name
                '''''''''''''''''''''''''
                strCommand = Trim(.RecordSource)
                ' A record source starting with SELECT or TRANSF is treated as SQL, and the table
                ' name is extracted from it. Anything else is taken as a table or query name.
                If UCase(VB.Left(strCommand, 6)) = "SELECT" Or UCase(VB.Left(strCommand, 6)) = "TRANSF" Then
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Create Function that strips any carriage ctls & line feeds
                    ' from Add-Ins: SQL Statement. Replacing single line feeds with a
                    ' space and double line feeds with a colon is close enough to make
                    ' the string value compile successfully in VB with the original string
                    ' value in Access DB.
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    strCommand = StripCRLF(strCommand)

                    ''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Replace any quotes ("....") with single quotes ('....')
                    ' This code is needed if quotes are used in a query as a string
                    ' object; e.g, "SELECT column FROM table WHERE column='string'"
                    ''''''''''''''''''''''''''''''''''''''''''''''''
                    strCommand = IIf(InStr(strCommand, Chr(34)) > 0, ReplaceDoubleQuotes(strCommand), strCommand)

                    strUseTable = ExtractTableName(strCommand)
                Else
                    strUseTable = strCommand
                    ' A name containing a space is wrapped in brackets. For example, Order Details
                    ' becomes [Order Details], and the command becomes SELECT * FROM [Order
                    ' Details]. Customers stays unbracketed.
                    strUseTable = IIf(InStr(strUseTable, " ") <> 0, "[" & strUseTable & "]", strUseTable)
                    strCommand = "SELECT * FROM " & strUseTable
                End If

                ''''''''''''''''''''''''''''''''''''''''''
                ' Declare the data access objects.
                ''''''''''''''''''''''''''''''''''''''''''
                If mblnUseOdbc Then
                    ' These lines become class-level fields of the generated form, so the Load
                    ' handler emitted below can reach them.
                    PrintLine(1, "    Dim odbcConn As OdbcConnection")
                    PrintLine(1, "    Dim odbcCmd As OdbcCommand")
                    PrintLine(1, "    Dim dataAdapter1 As New OdbcDataAdapter")
                Else

                    PrintLine(1, "    Dim oleConn As OleDbConnection")
                    PrintLine(1, "    Dim oleCmd As OleDbCommand")
                    PrintLine(1, "    Dim dataAdapter1 As New OleDbDataAdapter")

                End If
                PrintLine(1, "")
                PrintLine(1, "    ' Setup BindingNavigator that allows user to navigate through rows in DataSet")
                PrintLine(1, "    Dim BindingNavigator1 As New BindingNavigator(True)")
                PrintLine(1, "")
                PrintLine(1, "    ' Setup BindingSource that provides data for each control")
                PrintLine(1, "    Dim BindingSource1 As New BindingSource()")
                PrintLine(1, "    Dim dataSet As New DataSet()")
                PrintLine(1, "")

                PrintLine(1, "Private Sub " & mstrConvName & "_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load")
                PrintLine(1, "    Try")
                If mblnUseOdbc Then
                    PrintLine(1, "        ' Provider to be used when working with ODBC Access database()")
                    ' mstrInitDir is placed directly into the connection string as the database
                    ' path. strCommand is embedded in a string literal, which is why double quotes
                    ' were replaced earlier.
                    PrintLine(1, "        odbcConn = New OdbcConnection(" & Chr(34) & "Driver={Microsoft Access Driver (*.mdb, *.accdb)};DBQ=" & mstrInitDir & Chr(34) & ")")
                    PrintLine(1, "        odbcConn.Open()")
                    PrintLine(1, "        dataAdapter1.SelectCommand = New OdbcCommand(" & Chr(34) & strCommand & Chr(34) & ", odbcConn)")
                Else
                    PrintLine(1, "        ' Provider to be used when working with Access database()")
                    PrintLine(1, "        oleConn = New OleDbConnection(" & Chr(34) & "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mstrInitDir & Chr(34) & ")")
                    PrintLine(1, "        oleConn.Open()")
                    PrintLine(1, "        dataAdapter1.SelectCommand = New OleDbCommand(" & Chr(34) & strCommand & Chr(34) & ", oleConn)")
                End If
                ' Fill names the resulting DataTable with strUseTable. DataMember on the next line
                ' must be the same string, or the BindingSource would find no table.
                PrintLine(1, "        dataAdapter1.Fill(dataSet, " & Chr(34) & strUseTable & Chr(34) & ")")
                PrintLine(1, "        BindingSource1.DataSource = dataSet")
                PrintLine(1, "        BindingSource1.DataMember = " & Chr(34) & strUseTable & Chr(34) & "")
                PrintLine(1, "")

                ' Control indexes are zero-based. With no controls, j becomes -1 and the loop body
                ' never runs.
                j = mfrmCurr.Controls.Count - 1
                For i = 0 To j
                    mstrObjName = mfrmCurr.Controls.Item(i).Name
                    mstrObjName = ChkObjName(mstrObjName)
                    mctlCurr = mfrmCurr.Controls.Item(i)
                    With mctlCurr
                        ' Dispatch is on the runtime type name of the Access control. Check boxes
                        ' and unlisted types produce no binding line.
                        Select Case .GetType.Name
                            Case "CheckBoxClass"
                            Case "ComboBoxClass"
                                If Len(.ControlSource) Then
                                    ' The binding target is the converted control name and the
                                    ' data member is the column in its ControlSource.
                                    PrintLine(1, "        " & mstrObjName & ".DataBindings.Add(" & Chr(34) & "SelectedValue" & Chr(34) & ", BindingSource1, " & Chr(34) & .ControlSource & Chr(34) & ", True)")
                                End If
								
                            Case "TextBoxClass"
                                ' Text boxes are bound only when ControlSource names a field. An
                                ' expression such as =[Qty]*[Price] starts with "=" and is
                                ' skipped.
                                If Len(.ControlSource) And Mid(.ControlSource, 1, 1) <> "=" Then
                                    PrintLine(1, "        " & mstrObjName & ".DataBindings.Add(" & Chr(34) & "Text" & Chr(34) & ", BindingSource1, " & Chr(34) & .ControlSource & Chr(34) & ", True)")
                                End If
                        End Select
                    End With
                Next i
                ' The navigator is wired to BindingSource1 after all bindings are emitted, then
                ' docked at the bottom and added to the form.
                PrintLine(1, "")
                PrintLine(1, "        BindingNavigator1.BindingSource = BindingSource1")
                PrintLine(1, "        BindingNavigator1.Dock = DockStyle.Bottom")
                PrintLine(1, "        Me.Controls.Add(BindingNavigator1)")
                PrintLine(1, "        BindingNavigator1.Refresh()")
                PrintLine(1, "        BindingNavigator1.Show()")
                ' Load errors in the generated form are caught there and shown in a message box
                ' instead of propagating.
                PrintLine(1, "    Catch ex As Exception")
                PrintLine(1, "        MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)")
                PrintLine(1, "    End Try")
                PrintLine(1, "End Sub")
            End If

            ' End Class is written here only when the Access form has no code module. Otherwise
            ' the class is left open in file 1.
            If Not mfrmCurr.HasModule Then
                PrintLine(1, "End Class  'Class " & mstrConvName)
            End If
        End With
        Exit Sub

GetAccFormProps_Err:
        ' Error 6 (overflow) sets the height to 32767, the Short maximum, and execution resumes.
        ' The listed Access error codes are ignored silently, and all others are reported.
        Select Case Err.Number
            Case 6
                mlngObjHeight = 32767
            Case 2186, 2452, 2455, 2462, 2465
            Case Else
                MsgBox("GetAccFormProps() - Error #" & CStr(Err.Number) & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select

        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the form's own property assignments and its Controls.Add calls to file number 3.
    ''' Sizes are converted from Access twips into the pixel values used by the generated form.
    ''' </summary>
    Public Sub PrintAccFormProps()

        Dim i, j, lngTopDeclaration, vbControlColorValue As Short
        Dim strTopDeclaration, strCtlName As String
        Dim strTmpFile, strDftValue As String
        Dim strSelected As String
        Dim varInputMask, varHeight As Object
        Dim blnFoundFirst As Boolean
        Dim lngAddlHeight, lngVbObjHeight As Short
        Dim lngVbObjWidth As Short

        varHeight = Nothing
        varInputMask = Nothing
        strTopDeclaration = ""
        strCtlName = ""
        strTmpFile = ""
        strDftValue = ""
        strSelected = ""
        lngTopDeclaration = 0
        j = 0
        i = 0
        vbControlColorValue = 0
        blnFoundFirst = False
        lngAddlHeight = 0
        lngVbObjHeight = 0
        lngVbObjWidth = 0

        On Error GoTo PrintAccFormProps_Err

        With mfrmCurr
            ' Recomputes the height here, since this method reads mlngObjHeight for ClientSize
            ' independently of GetAccFormProps.
            CalcFormHeight()

            If mblnContForm Then

            End If

            PrintLine(3, "'")
            PrintLine(3, "'" & mstrConvName & "")
            PrintLine(3, "'")
            PrintLine(3, "    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)")
            PrintLine(3, "    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font")
            If mblnAutoScrollForm Then
                PrintLine(3, "    Me.AutoScroll = True")
            End If
            PrintLine(3, "    Me.BackColor     = System.Drawing.SystemColors.Control")

            ' Continuous forms keep the default border style. All other forms are made resizable.
            If Not mblnContForm Then ' is this a continuous form?
                PrintLine(3, "    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable")
            End If

            '----------------+-------------
            ' Form Dimensions
            '----------------+-------------

            '*************************************************
            ' Limit Width to HorizontalResolution
            '*************************************************
            lngVbObjWidth = IIf(.Width > 15360, 15360, .Width)

            '*************************************************
            ' Scale the Access measurements (Twips) down for the VB form
            '*************************************************
            lngVbObjWidth = lngVbObjWidth / (27) * 2
            ' Multiplying by 2/27 converts twips to form units. For example, a height of 5400
            ' becomes 5400 / 27 * 2 = 400. A clamped width of 15360 gives 1137.78, which the Short
            ' assignment rounds to 1138.
            lngVbObjHeight = mlngObjHeight / (27) * 2
            PrintLine(3, "    Me.ClientSize = New System.Drawing.Size(" & CInt(lngVbObjWidth) & ", " & CInt(lngVbObjHeight) & ")")

            PrintLine(3, "    Me.Cursor = System.Windows.Forms.Cursors.Default")
            PrintLine(3, "    Me.Location = New System.Drawing.Point(0, 0)")

            '----------------+-------------
            ' Print Form Level Controls
            '----------------+-------------
            j = mfrmCurr.Controls.Count - 1
            ' For each control, decides whether to emit a Controls.Add line, based on the view
            ' option and on where the control sits in the parent hierarchy.
            For i = 0 To j
                mctlCurr = mfrmCurr.Controls.Item(i)
                With mctlCurr
                    strCtlName = mfrmCurr.Controls.Item(i).Name
                    strCtlName = ChkObjName(strCtlName)

                    ' In repeater or continuous mode, for forms whose DefaultView is not 1,
                    ' controls are added when they are direct children of the form. Grandchildren
                    ' are also added, but only when no frame or tab control flag is set.
                    If (mblnDataRepeater Or optContinuous.Item(1).Checked) And Not (mfrmCurr.DefaultView = 1) Then
                        If (.Parent.Parent.Name = mfrmCurr.Name And Not mblnFrameCtl And Not mblnTabCtl) Or .Parent.Name = mfrmCurr.Name Then
                            PrintLine(3, "    Me.Controls.Add(Me." & strCtlName & ")")
                        End If
                    ElseIf mfrmCurr.DefaultView = 1 And optContinuous.Item(0).Checked Then
                        ' A DefaultView of 1 with the first option checked puts the whole body in
                        ' one DataGridView, so a single Add is written and the loop stops.
                        PrintLine(3, "    Me.Controls.Add(Me.DataGridView1)")
                        Exit For
                    ElseIf mfrmCurr.DefaultView = 1 And optContinuous.Item(1).Checked Then
                        ' The same view with the second option checked uses one DataRepeater
                        ' instead, and the loop stops after its Add.
                        PrintLine(3, "    Me.Controls.Add(Me.DataRepeater1)")
                        Exit For
                    Else
                        ' Direct children are added, except the common dialog, whose name is
                        ' stored in mstrComnDlgName.
                        If (.Parent.Parent.Name = mfrmCurr.Name And Not mblnFrameCtl And Not mblnTabCtl) Or .Parent.Name = mfrmCurr.Name Then
                            If Not (strCtlName = mstrComnDlgName) Then
                                PrintLine(3, "    Me.Controls.Add(Me." & strCtlName & ")")
                            End If
                        ElseIf Not (.Parent.GetType.Name = "OptionGroupClass") And Not (.Parent.GetType.Name = "PageClass") Then
                            If Not (.Parent.Parent.GetType.Name = "OptionGroupClass") And Not (.Parent.Parent.GetType.Name = "PageClass") Then
                                If Not (.GetType.Name = "PageClass") Then
                                    PrintLine(3, "    Me.Controls.Add(Me." & strCtlName & ")")
                                End If
                            End If
                        End If
                    End If
                End With
            Next i

            ' CheckObjProp is applied only to a non-blank caption. A blank caption is used
            ' unchanged.
            mstrObjProp = IIf(Len(Trim(.Caption)) <> 0, CheckObjProp(Trim(.Caption)), .Caption)

            If Not mblnContForm Then
                ' Continuous forms get no title line.
                PrintLine(3, "    Me.Text = " & Chr(34) & mstrObjProp & Chr(34))
            End If

            If Not mblnContForm Then
            End If

            '----------------+-------------------
            ' Control Representing the Form
            '----------------+-------------------

            PrintLine(3, "    Me.Name = " & Chr(34) & mstrConvName & Chr(34))
            ' The generated form always opens centered on screen with left-to-right layout.
            PrintLine(3, "    Me.RightToLeft = System.Windows.Forms.RightToLeft.No")
            PrintLine(3, "    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen")
        End With
        Exit Sub

PrintAccFormProps_Err:
        ' Same handling as in GetAccFormProps, with error 2459 also ignored.
        Select Case Err.Number
            Case 6
                mlngObjHeight = 32767
            Case 2186, 2452, 2455, 2459, 2462, 2465
            Case Else
                MsgBox("PrintAccFormProps() - Error #" & CStr(Err.Number) & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select

        ' Because execution resumes at the next statement, an overflow only skips the failing
        ' line, and the remaining designer statements are still written.
        Resume Next
    End Sub
	
End Class
