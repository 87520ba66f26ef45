Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form
	
    Public Sub PrintFormDataRepeaterProps()
        'PURPOSE: Print property settings for Data RepeaterControl

        Dim i As Short
        Dim ctlCount As Short
        Dim strObjName As String = ""
        Dim strRecordSource As String = ""
        Dim strDataSource As String = ""
        ctlCount = 0 'avoid warning msg from compiler
        i = 0

        Dim intColumn As Short = 0
        Dim intRow As Short = 0

        Err.Clear()
        ' A failing property read, such as ControlSource on a control without one, moves on to the
        ' next statement and leaves the variables unchanged.
        On Error Resume Next

        strRecordSource = mfrmCurr.RecordSource

        PrintLine(3, "'")
        PrintLine(3, "'DataRepeater1")
        PrintLine(3, "'")
        PrintLine(3, "    Dim oleConn As OleDbConnection")
        PrintLine(3, "    Dim Adapter1 As New OleDbDataAdapter")
        PrintLine(3, "")
        PrintLine(3, "    ' Setup BindingSource that provides data for each control")
        PrintLine(3, "    Dim BindingSource1 As New BindingSource()")
        PrintLine(3, "")
        PrintLine(3, "    ' Populate a new data table and bind it to BindingSource")
        PrintLine(3, "    Dim datTable As New DataTable()")
        PrintLine(3, "")
        PrintLine(3, "    ' Provider to be used when working with Access database()")
        ' Doubled quotes write one quote into the generated code, so the folder path ends up
        ' inside the connection string literal.
        PrintLine(3, "    oleConn = New OleDbConnection(""Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mstrInitDir & """)")
        PrintLine(3, "    oleConn.Open()")

        'Go thru each control to get the proper order of field values.
        ctlCount = mfrmCurr.Controls.Count
        ' With no controls the upper bound is -1, so none of the loops run.
        For i = 0 To ctlCount - 1 'Access controls collection uses 0-based index
            'set the current control from the collection
            mctlCurr = mfrmCurr.Controls.Item(i)
            With mctlCurr
                strObjName = mfrmCurr.Controls.Item(i).Name
                strObjName = ChkObjName(strObjName)

                Select Case .GetType.Name
                    Case "TextBoxClass", _
                         "ComboBoxClass", _
                         "CheckBoxClass"

                        ' A nonzero length counts as True; the first matching control starts the
                        ' column list and later ones are added after a comma. A ControlSource
                        ' starting with "=" is a calculated expression rather than a field, so a
                        ' TextBox or ComboBox with one is kept out of the SELECT list, as it gets no
                        ' binding below.
                        If .GetType.Name = "CheckBoxClass" Or Mid(.ControlSource, 1, 1) <> "=" Then
                            If Len(strDataSource) Then
                                strDataSource = strDataSource & ", " & strObjName
                            Else
                                'first time thru
                                strDataSource = strObjName
                            End If
                        End If

                End Select
            End With
        Next i
        ' The column list is placed in the generated SELECT text as it stands; a record source
        ' with a space, such as the table Order Details, is bracketed.
        PrintLine(3, "    Adapter1.SelectCommand = New OleDbCommand(""SELECT " & strDataSource & " FROM " & IIf(InStr(strRecordSource, " ") <> 0, "[" & strRecordSource & "]", strRecordSource) & """, oleConn)")
        PrintLine(3, "    Adapter1.Fill(datTable)")
        PrintLine(3, "    BindingSource1.DataSource = datTable")
        PrintLine(3, "    DataRepeater1.DataSource = BindingSource1.DataSource")
        PrintLine(3, "")

        'Add the new DataRepeater control
        For i = 0 To ctlCount - 1 'Access controls collection uses 0-based index
            'set the current control from the collection
            mctlCurr = mfrmCurr.Controls.Item(i)
            With mctlCurr
                strObjName = mfrmCurr.Controls.Item(i).Name
                strObjName = ChkObjName(strObjName)

                Select Case .GetType.Name
                    ' These control types are never added to the item template.
                    Case "OptionGroupClass", _
                         "TabControlClass", _
                         "TabPageClass", _
                         "CommandButtonClass", _
                         "LineClass"

                    Case Else
                        ' Controls whose parent is an option group, tab control or tab page are
                        ' also left out of the template.
                        Select Case .Parent.GetType.Name
                            Case "OptionGroupClass", _
                                 "TabControlClass", _
                                 "TabPageClass"
                                '*  Use for TabControl, that contains Tab pages
                                '   instead of option group
                                '   do nothing

                            Case Else
                                PrintLine(3, "    DataRepeater1.ItemTemplate.Controls.Add(" & strObjName & ")")

                        End Select
                End Select
            End With
        Next i

        'Bind the fields and Set the coordinates of the Data RepeaterControl
        intColumn = 0
        intRow = 0
        PrintLine(3, "")
        'top left
        PrintLine(3, "    DataRepeater1.Location = New System.Drawing.Point(" & intColumn & "," & intRow & ")")
        PrintLine(3, "    DataRepeater1.Name = ""DataRepeater1""")

        ' This runs before mlngObjHeight is read for the repeater height below.
        CalcFormHeight()

        'bottom right
        intColumn = IIf(mfrmCurr.Width > 15360, 15360, mfrmCurr.Width)

        'Adjust the width, and convert from Twip units.
        intColumn = ((intColumn / 27) * 2) - 2
        ' Height is converted like the width; with mlngObjHeight 2700 this gives 2700 / 27 * 2 - 2
        ' = 198.
        intRow = ((mlngObjHeight / 27) * 2) - 2

        PrintLine(3, "    DataRepeater1.Size  = New System.Drawing.Size(" & intColumn & "," & intRow & ")")
        ' The item template is 80% of the repeater height; 198 / 1.25 = 158.4, stored as 158.
        intRow = intRow / 1.25 'divide by maxnumofrows (5/3/1?)
        PrintLine(3, "    DataRepeater1.ItemTemplate.Size = New System.Drawing.Point(" & intColumn & "," & intRow & ")")

        PrintLine(3, "    DataRepeater1.TabIndex = 0")
        PrintLine(3, "")

        'Datarepeater for each control
        For i = 0 To ctlCount - 1 'Access controls collection uses 0-based index
            'set the current control from the collection
            mctlCurr = mfrmCurr.Controls.Item(i)
            With mctlCurr
                strObjName = mfrmCurr.Controls.Item(i).Name
                strObjName = ChkObjName(strObjName)

                Select Case .GetType.Name
                    ' For TextBox-Bind the Text
                    ' For ComboBox-Bind the Selected value
                    ' For Checkbox - Bind the check value 
                    Case "TextBoxClass"
                        If Mid(.ControlSource, 1, 1) <> "=" Then
                            PrintLine(3, "    " & strObjName & ".DataBindings.Add(New Binding(""Text"", BindingSource1.DataSource, """ & mctlCurr.Name & """, True))")
                        End If
                        'option/toggle group, etc.  are not translated
                    Case "ComboBoxClass"
                        If Mid(.ControlSource, 1, 1) <> "=" Then
                            PrintLine(3, "    " & strObjName & ".DataBindings.Add(""SelectedValue"", BindingSource1, """ & mctlCurr.Name & """, True)")
                        End If
                    Case "CheckBoxClass"
                        PrintLine(3, "    " & strObjName & ".DataBindings.Add(New Binding(""Checked"", BindingSource1.DataSource, """ & mctlCurr.Name & """, True))")

                End Select
            End With
        Next i

        'now create controls so they will appear in correct order on .Net form
        For i = 0 To ctlCount - 1 'Access controls collection uses 0-based index
            mstrObjName = mfrmCurr.Controls.Item(i).Name
            'Access allows a textbox label itself, but VB does not
            mstrObjName = ChkObjName(mstrObjName)

            'set the current control from the collection
            mctlCurr = mfrmCurr.Controls.Item(i)
            'Convert the Access control to the VB control
            With mctlCurr
                ' The actual conversion happens here...
                'NOTE: the label is created at this point, but its properties to be set
                '      later in PrintOtherProps Sub
                Select Case .GetType.Name
                    Case "TextBoxClass", _
                         "ComboBoxClass", _
                         "CheckBoxClass", _
                         "LabelClass"

                        GetControlProps(mctlCurr)
                        
                End Select
            End With

        Next i

    End Sub
End Class
