Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	'PURPOSE: This form demonstrates how to programmatically scan an object
	'model to create code from Access 2000 objects.

	'GLOBAL VARIABLES------------------------------------------------------
	'-------------------------------------------------------------------------
	
	Public Sub PrintDataRepeaterProps(ByRef mctlCurr As Object)
		
		Dim strCtlName As String
		Dim strRecordSource As String
		Dim strControlList As String
		Dim intNumCtrls As Short
		Dim intCurrent As Short
		Dim ctlTemp As Object
		Dim intXLocation As Short
		Dim intYLocation As Short
		
        ' GET RECORDSOURCE OF THE DATA REPEATER

        strCtlName = ""
        strRecordSource = ""
        strControlList = ""
        
		intNumCtrls = 0
		intCurrent = 0
		intXLocation = 0
		intYLocation = 0

		Err.Clear()
		' From here on, a failing statement is skipped and the next one runs, so a failed subform
		' lookup does not stop the code being written.
		On Error Resume Next
		mfrmSub = mfrmCurr.Controls.Item(mstrObjName).Form

		strRecordSource = mfrmSub.RecordSource

        '---BEGIN CODE BLOCK TO WRITE OUT DATA REPEATER CREATE CTRL VB CODE
		PrintLine(3, "'")
		PrintLine(3, "'DataRepeater1")
		PrintLine(3, "'")

' Code to populate the data repeater with a valid database - your
' database path needs to be inserted
		PrintLine(3, "    Dim oleConn As OleDbConnection")
		PrintLine(3, "    Dim Adapter1 As New OleDbDataAdapter")
		PrintLine(3, "")

' ADD CODE TO LINK DATA REPEATER TO A DATASOURCE
		PrintLine(3, "    ' Setup BindingSource that provides data for each control")
		PrintLine(3, "    Dim BindingSource1 As New BindingSource()")
		PrintLine(3, "")
		PrintLine(3, "    ' Populate a new data table and bind it to BindingSource")
		PrintLine(3, "    Dim datTable As New DataTable()")
		PrintLine(3, "")
		PrintLine(3, "    ' Provider to be used when working with Access database()")

		'THIS LINE WILL HAVE TO BE MODIFIED TO PROVIDE A VALID DATA SOURCE
		PrintLine(3, "    oleConn = New OleDbConnection(""Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mstrInitDir & """)")

		PrintLine(3, "    oleConn.Open()")

		'Loop through the data repeater's ctrls collection

		intNumCtrls = mfrmSub.Form.Controls.Count

        'LOOP TO LIST COMMA DELIMITED STRING OF CONTROL NAMES - REMOVE "=" SIGN
        '  AND USE ONLY CONTROLS WITH VALID CONTROLSOURCE

        For intCurrent = 0 To intNumCtrls - 1
			mctlCurr = mfrmSub.Form.Controls.Item((intCurrent))
			ctlTemp = mctlCurr
			strCtlName = mfrmSub.Form.Controls.Item((intCurrent)).Name
			strCtlName = ChkObjName(strCtlName)
			If ctlTemp.GetType().Name = "CheckBoxClass" Or ((ctlTemp.GetType().Name = "TextBoxClass" Or ctlTemp.GetType().Name = "ComboBoxClass") And Mid(CStr(ctlTemp.ControlSource), 1, 1) <> "=") Then
                ' Every CheckBox, and every TextBox or ComboBox whose ControlSource does not start
                ' with "=", goes into the column list, as each of them gets a binding below.
                If Len(strControlList) Then
                    strControlList = strControlList & ", " & strCtlName
                Else
                    strControlList = strCtlName
                End If
            End If
			ctlTemp = Nothing
		Next intCurrent

        'THIS LINE WILL HAVE TO BE MODIFIED TO PROVIDE A VALID DATA SOURCE AND COMPLETE TABLE NAME
        PrintLine(3, "    Adapter1.SelectCommand = New OleDbCommand(""SELECT " & strControlList & " FROM " & IIf(InStr(strRecordSource, " ") <> 0, "[" & strRecordSource & "]", strRecordSource) & """, oleConn)")
        PrintLine(3, "    Adapter1.Fill(datTable)")
        PrintLine(3, "    BindingSource1.DataSource = datTable")
        PrintLine(3, "")

        With mctlCurr
        'Setup the BindingSource1 to set DataSource for the data repeater
        PrintLine(3, "    DataRepeater1.DataSource = BindingSource1.DataSource")

        ' ADD EACH CONTROL TO REPEATER
        For intCurrent = 0 To intNumCtrls - 1
			mctlCurr = mfrmSub.Form.Controls.Item((intCurrent))
			ctlTemp = mctlCurr
			strCtlName = mfrmSub.Form.Controls.Item((intCurrent)).Name
			strCtlName = ChkObjName(strCtlName)
			' Option groups, tabs, tab pages, buttons and lines are left out of the item template.
			' So are controls whose parent is an option group, tab control or tab page.
			If ctlTemp.GetType().Name = "OptionGroupClass" Or ctlTemp.GetType().Name = "TabControlClass" Or ctlTemp.GetType().Name = "TabPageClass" Or ctlTemp.GetType().Name = "CommandButtonClass" Or ctlTemp.GetType().Name = "LineClass" Then
            ElseIf ctlTemp.Parent.GetType().Name = "OptionGroupClass" Or ctlTemp.Parent.GetType().Name = "TabControlClass" Or ctlTemp.Parent.GetType().Name = "TabPageClass" Then
            Else
                PrintLine(3, "    DataRepeater1.ItemTemplate.Controls.Add(" & strCtlName & ")")
            End If
            ctlTemp = Nothing
		Next intCurrent
        intXLocation = 0
        intYLocation = 0
        PrintLine(3, "    DataRepeater1.Location       =  New System.Drawing.Point(" & CStr(intXLocation) & "," & CStr(intYLocation) & ")")
        PrintLine(3, "    DataRepeater1.Name = ""DataRepeater1""")
        ' Both sizes are the subform's window size divided by 13.5 and rounded to a Short, e.g.
        ' WindowWidth 5400 gives 400.
        intXLocation = mfrmSub.Form.WindowWidth / 27 * 2
        intYLocation = mfrmSub.Form.WindowHeight / 27 * 2
        PrintLine(3, "    DataRepeater1.Size       =  New System.Drawing.Size(" & CStr(intXLocation) & "," & CStr(intYLocation) & ")")

        ' Each item is half the repeater's height, e.g. 400 gives 200; an odd height such as 401
        ' gives 200.5, which rounds to the even 200.
        intYLocation = intYLocation / 2
        PrintLine(3, "    DataRepeater1.ItemTemplate.Size       =  New System.Drawing.Point(" & CStr(intXLocation) & "," & CStr(intYLocation) & ")")
        PrintLine(3, "    DataRepeater1.TabIndex = 0")

        PrintLine(3, "")

        ' ADD DATABINDING TO EACH CONTROL
        For intCurrent = 0 To intNumCtrls - 1
			mctlCurr = mfrmSub.Form.Controls.Item((intCurrent))
			ctlTemp = mctlCurr
			strCtlName = mfrmSub.Form.Controls.Item((intCurrent)).Name
			strCtlName = ChkObjName(strCtlName)
			If ctlTemp.GetType().Name = "TextBoxClass" Then
                If Mid(CStr(ctlTemp.ControlSource), 1, 1) <> "=" Then
                    ' The bound column is the control's raw Access name; the variable name is the
                    ' ChkObjName result.
                    PrintLine(3, "    " & strCtlName & ".DataBindings.Add(New Binding(""Text"", BindingSource1.DataSource, """ & ctlTemp.Name & """, True))")
                End If
            ElseIf ctlTemp.GetType().Name = "ComboBoxClass" Then
                If Mid(CStr(ctlTemp.ControlSource), 1, 1) <> "=" Then
                    PrintLine(3, "    " & strCtlName & ".DataBindings.Add(""SelectedValue"", BindingSource1, """ & ctlTemp.Name & """, True)")
                End If
            ElseIf ctlTemp.GetType().Name = "CheckBoxClass" Then
                PrintLine(3, "    " & strCtlName & ".DataBindings.Add(New Binding(""Checked"", BindingSource1.DataSource, """ & ctlTemp.Name & """, True))")
            End If

            ctlTemp = Nothing
		Next intCurrent

        ' This reassigns mstrObjName, so after the call it holds the last child's name, not the
        ' subform control's name.
        For intCurrent = 0 To intNumCtrls - 1
			mstrObjName = mfrmSub.Form.Controls.Item((intCurrent)).Name
			mstrObjName = ChkObjName(mstrObjName)
			mctlCurr = mfrmSub.Form.Controls.Item((intCurrent))
			With mctlCurr
				GetControlProps(mctlCurr)
			End With
		Next intCurrent
        End With

	End Sub
	End Class
