' Event handlers for the converter form's list boxes, option buttons and check box, plus a routine
' that writes a converted query out as a Visual Basic module file. Double-clicking a list starts
' the matching Convert routine. A right-button release either sends F1 with the help provider
' pointed at a topic ID, or shows a help message through DispHelp. WriteSQLQuery reads
' mstrVbDestDir and mstrVbBasName, which must hold the target folder and file name before it runs,
' and writes through file number 1. TabSelect_Change turns on the selected tab's buttons from the
' per-tab item counts.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The query text is written unchanged as the body of a one-module file, between a strSQL
	''' declaration and End Module. Every failure goes to MyERROR, which decides whether to retry,
	''' skip or stop.
	''' </summary>
	Private Sub WriteSQLQuery(ByRef strSQL As Object)

		Dim strVbFileName As String = ""

		Err.Clear()

		On Error GoTo MyERROR
		' The folder and file name are joined as they are, so mstrVbDestDir must already end with
		' a path separator.
		strVbFileName = mstrVbDestDir & mstrVbBasName

		' Output mode creates the file or truncates an existing one. The fixed number 1 means no
		' other file may be open on that number while this runs.
		FileOpen(1, strVbFileName, OpenMode.Output)

		' The module name is the file name up to its first dot. For example, "Query1.bas" gives
		' InStr = 7 and Mid(…, 1, 6) = "Query1". With no dot, InStr returns 0 and the length
		' becomes -1, which Mid rejects, so control lands in Case Else.
		PrintLine(1, "Module " & Mid(mstrVbBasName, 1, InStr(mstrVbBasName, ".") - 1))

		' The doubled quotes emit the line Dim strSQL as String = "" into the generated module.
		PrintLine(1, "    Dim strSQL as String = """"")
		PrintLine(1, strSQL)
		PrintLine(1, "End Module")

		FileClose(1)
		Exit Sub

MyERROR:
		' Errors 52 and 54 close the file and quit without a message. Error 55 closes it, deletes
		' the target and uses Resume to re-run the statement that failed. Error 62 closes it and
		' continues after the failing line. Errors 53, 438 and 2046 continue without closing
		' anything. Every other error closes the file after showing a message box.
		Select Case Err.Number
			Case 52, 54
				FileClose(1)
				Exit Sub
			Case 55
				FileClose(1)
				Kill(strVbFileName)
				Resume
			Case 62
				FileClose(1)
				Resume Next
			Case 53, 438, 2046
				Resume Next

			Case Else
				' The message names the query through modObjectConverter.pstrCnvQry, not through
				' strSQL, so that field should identify the query being written.
				MsgBox("WriteSQLQuery(" & modObjectConverter.pstrCnvQry & ") - Error #" & Err.Number & " " & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				FileClose(1)
				Exit Sub
		End Select

	End Sub

	''' <summary>
	''' Button and Shift are rebuilt as VB6-style codes by integer division. For example,
	''' MouseButtons.Right (&amp;H200000) \ &amp;H100000 = 2, which matches RightButton. Left gives
	''' 1. On a right-button release the forms list is given help topic 480 and F1 is sent.
	''' </summary>
	Private Sub lstForms_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstForms.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstForms, 480)
				.SetHelpNavigator(lstForms, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	''' <summary>
	''' Same right-click help pattern, with topic 510 for the macros list.
	''' </summary>
	Private Sub lstMacros_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstMacros.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstMacros, 510)
				.SetHelpNavigator(lstMacros, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	''' <summary>
	''' Double-clicking an item is a shortcut into module conversion. The queries, reports, macros
	''' and objects lists use the same pattern with their own Convert routines.
	''' </summary>
	Private Sub LstModules_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstModules.DoubleClick
		ConvertModules(False)
	End Sub

	''' <summary>
	''' Right-click help for the modules list, using topic 490.
	''' </summary>
	Private Sub LstModules_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstModules.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstModules, 490)
				.SetHelpNavigator(lstModules, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	Private Sub lstObjects_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstObjects.DoubleClick
		ConvertObjects(False)
	End Sub

	''' <summary>
	''' Right-click help for the objects list, using topic 500.
	''' </summary>
	Private Sub LstObjects_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstObjects.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstObjects, 500)
				.SetHelpNavigator(lstObjects, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	Private Sub LstMacros_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstMacros.DoubleClick
		ConvertMacros(False)
	End Sub

	Private Sub LstQueries_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstQueries.DoubleClick
		ConvertQueries(False)
	End Sub

	''' <summary>
	''' Right-click help for the queries list, using topic 520.
	''' </summary>
	Private Sub lstQueries_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstQueries.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstQueries, 520)
				.SetHelpNavigator(lstQueries, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	Private Sub LstReports_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstReports.DoubleClick
		ConvertReports(False)
	End Sub

	''' <summary>
	''' Right-click help for the reports list, using topic 530.
	''' </summary>
	Private Sub LstReports_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstReports.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(lstReports, 530)
				.SetHelpNavigator(lstReports, System.Windows.Forms.HelpNavigator.TopicId)
			End With
		End If

	End Sub

	Private Sub optContinuous_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles optContinuous.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		' GetIndex picks out which element of the optContinuous control array raised the event.
		Dim intIndex As Short = optContinuous.GetIndex(eventSender)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		' Both branches use topic 710. They differ only in which array element receives the
		' keyword and navigator.
		If intIndex = 0 Then
			If Button = VB6.MouseButtonConstants.RightButton Then
				System.Windows.Forms.SendKeys.Send("{F1}")
				With hlpVboc
					.SetHelpKeyword(optContinuous(0), 710)
					.SetHelpNavigator(optContinuous(0), System.Windows.Forms.HelpNavigator.TopicId)
				End With
			End If
		Else
			If Button = VB6.MouseButtonConstants.RightButton Then
				System.Windows.Forms.SendKeys.Send("{F1}")
				With hlpVboc
					.SetHelpKeyword(optContinuous(1), 710)
					.SetHelpNavigator(optContinuous(1), System.Windows.Forms.HelpNavigator.TopicId)
				End With
			End If
		End If

	End Sub

	''' <summary>
	''' This handler does not send F1. Instead, the array index chooses which explanation DispHelp
	''' shows: index 0 describes the tab-control conversion, and any other index describes splitting
	''' into separate forms. DispHelp's return value is kept in intCntlIndex.
	''' </summary>
	Private Sub optMultiPage_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles optMultiPage.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		Dim intIndex As Short = optMultiPage.GetIndex(eventSender)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If intIndex = 0 Then
			If Button = VB6.MouseButtonConstants.RightButton Then
				strMsgTitle = "Convert Multi-Page Forms"
				strMsg = "Select Tab Form to convert Multi-Page Forms to a single Form containing a Tab Control with tab pages for each Form page." & vbCrLf & vbCrLf & "Note: A Form will only be created in the current database if the database is the default Access version."
				intCntlIndex = DispHelp(strMsgTitle, strMsg, 1)
			End If
		Else
			If Button = VB6.MouseButtonConstants.RightButton Then
				strMsgTitle = "Convert Multi-Page Forms"
				strMsg = "Select Single Forms to convert Multi-Page Forms to individual Forms depending on the number of pages on the Form. A new Form will be created for each page on the Form selected and each Form will be named Form1, Form2 etc. If a Form called Form1 already exists, then the new Form names will start at Form2 and so on." & vbCrLf & vbCrLf & "Note: The Forms will only be created in the current database if the database is the default Access version."
				intCntlIndex = DispHelp(strMsgTitle, strMsg, 1)
			End If
		End If

	End Sub

	''' <summary>
	''' A right-button release shows a DispHelp message explaining how multiple query selections are
	''' combined into one module.
	''' </summary>
	Private Sub chkMultiSel_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkMultiSel.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strMsgTitle As String = ""
		Dim strMsg As String = ""
		Dim intCntlIndex As Short = 0
		If Button = VB6.MouseButtonConstants.RightButton Then
			strMsgTitle = "Convert Multiple Query Selections"
			strMsg = "Click to convert multiple Query selections into a single Visual Basic Module (.bas) file. Queries are converted into individual Visual Basic Module files if this option is not set. " & vbCrLf & vbCrLf & "To select or deselect multiple Queries use the Shift or Ctrl keys in combination with the mouse and or up and down arrow keys."
			intCntlIndex = DispHelp(strMsgTitle, strMsg, 1)
		End If

	End Sub

	''' <summary>
	''' Tab indexes 0 to 5 map to queries, forms, reports, macros, modules and objects. A count of 1
	''' enables only that tab's convert button. A count above 1 also enables its select-all button
	''' and changes the prompt to a plural wording. A count of 0 or less, or an index outside 0 to
	''' 5, changes nothing.
	''' </summary>
	Private Sub TabSelect_Change()

		Select Case tabSelect.SelectedIndex

			Case 0
				If mintNumQrys = 1 Then
					cmdConvertQry.Enabled = True
				ElseIf mintNumQrys > 1 Then
					cmdConvertQry.Enabled = True
					LblQuerySel.Text = "Select Queries to Convert"
					cmdAllQrys.Enabled = True
				End If

			' Only the forms tab also enables cmdObjProps, whether the count is 1 or more than 1.
			Case 1
				If mintNumForms = 1 Then
					cmdConvertFrm.Enabled = True
					cmdObjProps.Enabled = True
				ElseIf mintNumForms > 1 Then
					cmdConvertFrm.Enabled = True
					lblFormSel.Text = "Select Forms to Convert"
					cmdAllForms.Enabled = True
					cmdObjProps.Enabled = True
				End If

			Case 2
				If mintNumReports = 1 Then
					cmdConvertRpt.Enabled = True
				ElseIf mintNumReports > 1 Then
					cmdConvertRpt.Enabled = True
					lblReportSel.Text = "Select Reports to Convert"
					cmdAllReports.Enabled = True
				End If

			Case 3
				If mintNumMacros = 1 Then
					cmdConvertMac.Enabled = True
				ElseIf mintNumMacros > 1 Then
					cmdConvertMac.Enabled = True
					LblMacroSel.Text = "Select Macros to Convert"
					cmdAllMacros.Enabled = True
				End If

			Case 4
				If mintNumMods = 1 Then
					cmdConvertMod.Enabled = True
				ElseIf mintNumMods > 1 Then
					cmdConvertMod.Enabled = True
					LblModSel.Text = "Select Modules to Convert"
					cmdAllMods.Enabled = True
				End If

			Case 5
				If mintNumObjs = 1 Then
					cmdConvertObj.Enabled = True
				ElseIf mintNumObjs > 1 Then
					cmdConvertObj.Enabled = True
					LblObjSel.Text = "Select Forms or Modules to Convert to Visual Basic .NET Project"
					cmdAllObjs.Enabled = True
				End If

		End Select

	End Sub
End Class
