' Copies the VBA code behind the current Access form into a scratch text file, then streams that
' file line by line into the class file already open as file number 1, rewriting or commenting out
' Access-specific statements. Each source line passes through an ordered chain of tests, and the
' first test that matches writes its output and jumps to the end of the loop, so earlier tests
' take precedence. Picture, combo-box and list-box set-up lines held in mstrArrPics,
' mstrArrComboItems and mstrArrListBoxItems are inserted after the form's open or load handler. If
' neither handler exists, they go into a generated FormLoad procedure instead. At the end the
' procedure writes End Class, deletes the scratch file and closes file 1, so file 1 must be open
' for output before the call and is unusable afterwards.
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	
	'************************************************************
	' GetAccFormCode() Procedure
	'
	' Purpose: This procedure extracts the code module of the
	'  selected form or report, converts its lines from
	'  Access VBA to VB.NET, and writes them to the
	'  converted class file.
	'
	'   Calls: ExtractCurrDbVar()
	'          ExtractDoCmdMethod()
	'          ExtractObjName()
	'          ChkObjName()
	'***********************************************************
	Private Sub GetAccFormCode() 
		' These two flags record whether an open or load handler was seen in the code, and after
		' the loop they decide whether a separate FormLoad procedure must be generated.
		Dim blnHaveFormLoad As Boolean
		Dim blnHaveFormOpen As Boolean
		' Holds the last error number caught by the handler at the end, so later loops can react
		' to an error that was resumed past.
		Dim lngLastErr As Integer
		Dim strScratchFile As String 
		Dim tmpVbFormName As String 
		Dim strDbVarName As String
		Dim tmpTxt As String
		Dim strTargetName As String
        
		' i is reused, first as the module's line count and later as an array index.
		Dim intErrNo As Short, i As Short, j As Short, intK As Short, intPos As Short, intNextPos As Short
		Dim mdlMyMod As Microsoft.Office.Interop.Access.Module
		Dim blnIsAccMod As Boolean, strTmpCode As String
		
		tmpVbFormName = ""
		tmpTxt = ""
		strScratchFile = ""
		strDbVarName = ""
		strTargetName = ""
		intErrNo = 0
		i = 0
		j = 0
		intK = 0
		intPos = 0 
		intNextPos = 0
		blnIsAccMod = False
		strTmpCode = ""
		lngLastErr = 0
		
		Err.Clear()
		
		' Every runtime error jumps to the handler at the end, which for most error numbers
		' resumes at the following statement, so the procedure carries on after a failed step.
		On Error GoTo Err_GetAccFormCode
		
		' Builds the scratch file name from mstrVbDestDir with no separator added, so that
		' directory must end in one; e.g. a directory "out\" and a VB name "Main" give
		' "out\Form_Main" for a form.
		If mblnIsReport Then
			tmpTxt = "Report_" & mstrVbFrmName
			tmpVbFormName = "Report_" & mstrAcObjName
		Else
			tmpTxt = "Form_" & mstrVbFrmName
			tmpVbFormName = mstrAcObjName
			'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC/commoner/redir/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEED4079133"'
		End If
		strScratchFile = mstrVbDestDir & tmpTxt
		' Any earlier file of that name is deleted so the output open below starts from nothing.
		If Len(Dir(strScratchFile)) > 0 Then
			Kill(strScratchFile)
		End If 
		
		' Only a form that has a module can set blnIsAccMod; otherwise it stays False and the
		' scratch file is written empty.
		If Not mblnIsReport Then 
			If mfrmCurr.HasModule Then
				' Databases of version 3.0 (Access 97) and later have their module read. Reports never
				' have their module read.
				If Val(pAccessApp.CurrentDb.Version) >= 3 Then
					blnIsAccMod = True
				End If
			End If
		End If
		
		If blnIsAccMod Then
			mdlMyMod = mfrmCurr.Module
			' Fetches lines one at a time, from 1 to the sum of the body and declaration counts,
			' ending each with CR LF; e.g. counts of 40 and 10 give 50 calls. Three blank lines
			' are appended after the last line.
			i = mdlMyMod.CountOfLines + mdlMyMod.CountOfDeclarationLines
			tmpVbFormName = mdlMyMod.Name
			For intK = 1 To i
				strTmpCode = strTmpCode & mdlMyMod.Lines(intK, 1) & vbCrLf
			Next 
			strTmpCode = strTmpCode & vbCrLf & vbCrLf & vbCrLf
		End If 
		
		' Output mode creates or truncates the file, and Print writes the text without adding a
		' line end.
		FileOpen(2, strScratchFile, OpenMode.Output)
		Print(2, strTmpCode)
		FileClose(2)
		
		' The form or report is closed without saving once its code has been copied.
		If mblnIsReport Then
			pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acReport, mstrAcObjName, Microsoft.Office.Interop.Access.AcCloseSave.acSaveNo)
		Else
			pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, mstrAcObjName, Microsoft.Office.Interop.Access.AcCloseSave.acSaveNo)
		End If

		' Without a module, the scratch file is read only when there is picture, combo or list
		' set-up to insert; otherwise both files are closed, the scratch file is deleted, and
		' nothing more is written to the class file.
		If blnIsAccMod Then
			FileOpen(2, strScratchFile, OpenMode.Input)
		Else
			If mblnImage Or mblnComboList Or mblnListBoxList Then
				FileOpen(2, strScratchFile, OpenMode.Input)
			Else
				FileClose(2)
				FileClose(1)
				Kill(strScratchFile)
				Exit Sub
			End If
		End If 
		
		' Reads every line of the scratch file; each test below either writes the line's converted
		' form and skips to the loop's end, or lets the line fall through to the next test.
		Do While Not EOF(2)
			
			mvntFileData = LineInput(2)

			' Empty lines are dropped, and so are header and attribute lines, which are recognised
			' by comparing fixed-length prefixes with constants.
			If Len(mvntFileData) = 0 Then GoTo SkpBlnkLine

			If (Strings.Left(mvntFileData, 23)) = OPT_COMP Then GoTo SkpBlnkLine
			If Strings.Left(mvntFileData, 17) = VERSION_CLASS Then GoTo SkpBlnkLine
			If Strings.Left(mvntFileData, 5) = "BEGIN" Then GoTo SkpBlnkLine
			If Strings.Left(mvntFileData, 9) = ATTRIB Then GoTo SkpBlnkLine
			If Strings.Left(mvntFileData, 10) = "  MultiUse" Then GoTo SkpBlnkLine
			If Trim(mvntFileData) = "END" Then GoTo SkpBlnkLine
			
			' Commented-out lines keep the original text after an "'OC: " marker, so no source
			' text is lost from the output.
			If Strings.Left(mvntFileData, 15) = OPT_EXPL Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			' When the line does not contain "= CurrentDb.", ExtractCurrDbVar supplies the
			' variable name; e.g. a result of "db" gives Set db = OpenDatabase("…mstrDbPath…")
			' with the original line as a trailing comment.
			If InStr(mvntFileData, CURR_DB) > 0 Then
				If InStr(mvntFileData, "= CurrentDb.") = 0 Then
					strDbVarName = ExtractCurrDbVar(mvntFileData)
					PrintLine(1, "Set " & strDbVarName & " = OpenDatabase(""" & mstrDbPath & """) '" & mvntFileData)
					GoTo SkpBlnkLine
				Else
					PrintLine(1, "'OC: " & mvntFileData)
					GoTo SkpBlnkLine
				End If
			End If
			
			If InStr(mvntFileData, CLOSE_CURR_DB) > 0 Or InStr(mvntFileData, NEW_CURR_DB) > 0 Or InStr(mvntFileData, OPEN_CURR_DB) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If

			' A line containing the substring "If" anywhere skips this test and falls through to
			' later ones; the IsNull, Forms!/Reports! and domain-function tests use the same
			' guard.
			If InStr(mvntFileData, SYS_CMD) > 0 And InStr(mvntFileData, "If") = 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			' String.Replace changes every occurrence in the line, and the rewritten line is
			' written after a note line.
			If InStr(mvntFileData, AS_DYNA) > 0 Then
				mvntFileData = mvntFileData.Replace(AS_DYNA, "As DataSet")
				PrintLine(1, "'OC: Changed As RecordSet to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, AS_SNAP) > 0 Then
				mvntFileData = mvntFileData.Replace(AS_SNAP, "As Dataset")
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, AS_TABLE) > 0 Then
				mvntFileData = mvntFileData.Replace(AS_TABLE, "As DataTable")
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, CREATE_DYNA) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, CREATE_SNAP) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, OPEN_QRYDEF) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, OPEN_TABLE) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, DEL_QRYDEF) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, DEL_QRYDEF) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, EXE_SQL) > 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, "As QueryDef") > 0 Then
				mvntFileData = mvntFileData.Replace("As QueryDef", "As dao.QueryDef")
				PrintLine(1, "'OC: Changed As QueryDef to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, "As Variant") > 0 Then
				mvntFileData = mvntFileData.Replace("As Variant", "As Object = Nothing")
				PrintLine(1, "'OC: Changed As Variant to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
		
			If InStr(mvntFileData, "As Database") > 0 Then
				mvntFileData = mvntFileData.Replace("As Database", "As dao.Database")
				PrintLine(1, "'OC: Changed As Database to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, AS_TABLE) > 0 Then
				mvntFileData = mvntFileData.Replace(AS_TABLE, "As DataTable")
				PrintLine(1, "'OC: Changed As Table to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			' Matches only "Err" followed by a space; e.g. "If Err <> 0 Then" becomes "If
			' Err.Number <> 0 Then".
			If InStr(mvntFileData, "Err ") > 0 Then
				mvntFileData = mvntFileData.Replace("Err ", "Err.Number ")
				PrintLine(1, " 'OC: Changed Err to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, "Err()") > 0 Then
				mvntFileData = mvntFileData.Replace("Err()", "Err.Number ")
				PrintLine(1, " 'OC: Changed Err() to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			' Only "IsNull" followed by a space is rewritten; a line with "IsNull(x)" is written
			' unchanged after the note.
			If InStr(mvntFileData, "IsNull") > 0 And InStr(mvntFileData, "If") = 0 Then
				mvntFileData = mvntFileData.Replace("IsNull ", "IsDBNull")
				PrintLine(1, " 'OC: Changed IsNull to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, "MsgBox ") > 0 Then
				mvntFileData = mvntFileData.Replace("MsgBox ", "MessageBox.Show ")
				PrintLine(1, " 'OC: Changed MsgBox to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			' Traced example: "x = Me![Qty].Value" becomes "x = Me(Qty].Value" and then "x =
			' Me(Qty).Value". Every remaining "!" in the line becomes ".", including any inside
			' string literals. This test must come before the plain Me! test, which would also
			' match.
			If InStr(mvntFileData, "Me![") > 0 Then
				mvntFileData = mvntFileData.Replace("![", "(")
				mvntFileData = mvntFileData.Replace("].", ").")
				mvntFileData = mvntFileData.Replace("])", ")")
				mvntFileData = mvntFileData.Replace("!", ".")
				PrintLine(1, " 'OC: Changed 'Me![' to 'Me(' and '].' to '.)' and 'Me!' to 'Me.'")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If InStr(mvntFileData, "Me!") > 0 Then
				mvntFileData = mvntFileData.Replace("!", ".")
				PrintLine(1, " 'OC: Changed Me! to...")
				PrintLine(1, mvntFileData)
				GoTo SkpBlnkLine
			End If
			
			If ((InStr(mvntFileData, "Forms!") > 0) Or (InStr(mvntFileData, "Reports!") > 0)) And InStr(mvntFileData, "If") = 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If

			If ((InStr(mvntFileData, "DLookup") > 0) Or (InStr(mvntFileData, "DFirst") > 0) Or (InStr(mvntFileData, "DLast") > 0) Or (InStr(mvntFileData, "DMin") > 0) Or (InStr(mvntFileData, "DMax") > 0)) And InStr(mvntFileData, "If") = 0 Then
				PrintLine(1, "'OC: " & mvntFileData)
				GoTo SkpBlnkLine
			End If

			' ExtractDoCmdMethod returns the method name that selects the case; any method not
			' listed is commented out.
			If InStr(mvntFileData, DO_CMD) > 0 Then
				mstrCmdStr = ExtractDoCmdMethod(Trim(mvntFileData))
				
				Select Case mstrCmdStr
					Case "Beep"
						PrintLine(1, "Beep ' " & mvntFileData)
					Case "Close"
						' A source line that already starts with an apostrophe is written
						' unchanged.
						If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
							strTargetName = ExtractObjName(Trim(mvntFileData))
							If Len(strTargetName) Then
								' A target containing a comma is commented out rather than
								' rewritten as a Close call.
								If InStr(strTargetName, ",") = 0 Then
									strTargetName = ChkObjName(strTargetName)
									PrintLine(1, " 'OC: Changed .Close to...")
									PrintLine(1, strTargetName & ".Close() '" & mvntFileData)
								Else
									PrintLine(1, "'OC: " & mvntFileData)
								End If
							Else
								PrintLine(1, "'OC: " & mvntFileData)
							End If
						Else
							PrintLine(1, mvntFileData)
						End If
					Case "GotoControl"
						If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
							strTargetName = ExtractObjName(Trim(mvntFileData))
							If Len(strTargetName) Then
								strTargetName = ChkObjName(strTargetName)
								PrintLine(1, " 'OC: Changed GotoControl to...")
								PrintLine(1, strTargetName & ".Focus()   ' " & mvntFileData)
							Else
								PrintLine(1, "'OC: " & mvntFileData)
							End If
						Else
							PrintLine(1, mvntFileData)
						End If
					Case "HourGlass"
						' Any "True" in the line selects the wait cursor; any other value gives
						' the default cursor.
						If InStr(mvntFileData, "True") <> 0 Then
							PrintLine(1, "'OC: Changed Screen.MousePointer = vbHourGlass to...")
							PrintLine(1, "Screen.MousePointer = System.Windows.Forms.Cursors.WaitCursor ' " & mvntFileData)
						Else
							PrintLine(1, "'OC: Changed Screen.MousePointer = HourGlass to...")
							PrintLine(1, "Screen.MousePointer = System.Windows.Forms.Cursors.Default ' " & mvntFileData)
						End If
					Case "OpenForm"
						If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
							strTargetName = ExtractObjName(Trim(mvntFileData))
							If Len(strTargetName) = 0 Then
								PrintLine(1, "'OC: " & mvntFileData)
							Else
								strTargetName = ChkObjName(strTargetName)
								PrintLine(1, "'OC: Changed OpenForm to .Show()")
								PrintLine(1, strTargetName & ".Show ' " & mvntFileData)
							End If
						End If
					Case "Requery"
						If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
							strTargetName = ExtractObjName(Trim(mvntFileData))
							If Len(strTargetName) Then
								strTargetName = ChkObjName(strTargetName)
								PrintLine(1, " 'OC: Changed Requery to...")
								PrintLine(1, strTargetName & ".Refresh()   ' " & mvntFileData)
							Else
								PrintLine(1, "'OC: " & mvntFileData)
							End If
						Else
							PrintLine(1, mvntFileData)
						End If
					Case Else
						PrintLine(1, "'OC: " & mvntFileData)
				End Select
			ElseIf Strings.Left(mvntFileData, 22) = FORM_LOAD_SUB Or Strings.Left(mvntFileData, 22) = FORM_OPEN_SUB Then
				If Strings.Left(mvntFileData, 22) = FORM_OPEN_SUB Then
					PrintLine(1, "Private Sub FormInitialize() '" & mvntFileData)
					PrintLine(1, "OC:    'Move the following code to the Sub InitializeComponent() Procedure")
					blnHaveFormOpen = True
				Else
					PrintLine(1, mvntFileData)
					blnHaveFormLoad = True
				End If
				
				' Only one kind of set-up is inserted, checked in this order: pictures, then combo
				' items, then list items. Combo and list items are inserted only when mblnContForm
				' is False.
				If mblnImage Or mblnComboList Or mblnListBoxList Then
					If mblnImage Then 
						For i = 0 To UBound(mstrArrPics) - 1
							PrintLine(1, "   " & mstrArrPics(i))
						Next 
					ElseIf mblnComboList Then 
						If Not mblnContForm Then
							' Writes entries from index 1 up to one below the array's upper bound;
							' each entry is a control name followed by semicolon-separated items.
							For i = 1 To UBound(mstrArrComboItems) - 1
								tmpTxt = mstrArrComboItems(i)
								tmpTxt = IIf(Strings.Right(tmpTxt, 1) <> ";", tmpTxt & ";", tmpTxt)
								' The loop variable jumps to the next semicolon and Next adds one.
								' Traced example: "cboA;x;y" gets a trailing ";", giving
								' "cboA;x;y;". intK=1 writes "With cboA", intK=6 writes .Text "x"
								' and Items.Add "x", and intK=8 writes Items.Add "y".
								For intK = 1 To Len(tmpTxt)
									If intK = 1 Then
										intNextPos = InStr(intK, tmpTxt, ";")
										PrintLine(1, "   With " & Strings.Left(tmpTxt, intNextPos - 1))
									Else
										intNextPos = InStr(intK, tmpTxt, ";")
										If intPos = 0 Then
											intPos = intNextPos
											PrintLine(1, "      .Text = """ & Mid(tmpTxt, intK, intPos - intK) & """")
										End If
										PrintLine(1, "      .Items.Add(""" & Mid(tmpTxt, intK, intNextPos - intK) & """)")
									End If
									intK = intNextPos
								Next 
								PrintLine(1, "   End With")
							Next 
						End If
					Else 
						If Not mblnContForm Then
							For i = 1 To UBound(mstrArrListBoxItems) - 1
								tmpTxt = mstrArrListBoxItems(i)
								tmpTxt = IIf(Strings.Right(tmpTxt, 1) <> ";", tmpTxt & ";", tmpTxt)
								For intK = 1 To Len(tmpTxt)
									If intK = 1 Then
										intNextPos = InStr(intK, tmpTxt, ";")
										PrintLine(1, "   With " & Strings.Left(tmpTxt, intNextPos - 1))
									Else
										intNextPos = InStr(intK, tmpTxt, ";")
										If intPos = 0 Then
											intPos = intNextPos
											PrintLine(1, "      .Text = """ & Mid(tmpTxt, intK, intPos - intK) & """")
										End If
										PrintLine(1, "      .Items.Add(""" & Mid(tmpTxt, intK, intNextPos - intK) & """)")
									End If
									intK = intNextPos
								Next 
								PrintLine(1, "   End With")
							Next 
						End If
					End If 
				End If
			ElseIf InStr(mvntFileData, DBL_CLICK) <> 0 Then
				' End Sub and End Function must match exactly with no indentation to get a blank
				' line written after them.
				PrintLine(1, mvntFileData)
			ElseIf mvntFileData = "End Function" Or mvntFileData = "End Sub" Then
				PrintLine(1, mvntFileData)
				PrintLine(1)
			Else
				PrintLine(1, mvntFileData)
			End If

SkpBlnkLine: 
		Loop 
		'*** New Code Mar 30 02
		If Not blnHaveFormLoad And Not blnHaveFormOpen Then
			' With no open or load handler found, file 2 is reopened and read to its end without
			' writing anything.
			FileClose(2)
			FileOpen(2, strScratchFile, OpenMode.Input)
			Do While Not EOF(2)
				mvntFileData = LineInput(2)
			Loop 
			
			' The set-up lines go into a new FormLoad procedure, with a note to move them into the
			' form's load handler.
			If mblnImage Or mblnComboList Or mblnListBoxList Then
				PrintLine(1, "Private Sub FormLoad()")
				PrintLine(1, "OC:    'Move the following code to the Sub " & mstrConvName & "Form_Load() Procedure")
				
				If mblnImage Then 
					For i = 0 To UBound(mstrArrPics) - 1
						PrintLine(1, "   " & mstrArrPics(i))
					Next 
				ElseIf mblnComboList Then 
					If Not mblnContForm Then
						For i = 1 To UBound(mstrArrComboItems) - 1
							' lngLastErr holds the last error number caught by the handler. 9 is
							' subscript out of range, so after such an error has been resumed
							' past, no list entries are written.
							If lngLastErr = 9 Then Exit For
							tmpTxt = mstrArrComboItems(i)
							tmpTxt = IIf(Strings.Right(tmpTxt, 1) <> ";", tmpTxt & ";", tmpTxt)
							For intK = 1 To Len(tmpTxt)
								If intK = 1 Then
									intNextPos = InStr(intK, tmpTxt, ";")
									PrintLine(1, "   With " & Strings.Left(tmpTxt, intNextPos - 1))
								Else
									intNextPos = InStr(intK, tmpTxt, ";")
									If intPos = 0 Then
										intPos = intNextPos
										PrintLine(1, "      .Text = """ & Mid(tmpTxt, intK, intPos - intK) & """")
									End If
									PrintLine(1, "      .Items.Add(""" & Mid(tmpTxt, intK, intNextPos - intK) & """)")
								End If
								intK = intNextPos
							Next 
							PrintLine(1, "   End With")
						Next 
					End If
				Else 
					If Not mblnContForm Then
						For i = 1 To UBound(mstrArrListBoxItems) - 1
							If lngLastErr = 9 Then Exit For
							tmpTxt = mstrArrListBoxItems(i)
							tmpTxt = IIf(Strings.Right(tmpTxt, 1) <> ";", tmpTxt & ";", tmpTxt)
							For intK = 1 To Len(tmpTxt)
								If intK = 1 Then
									intNextPos = InStr(intK, tmpTxt, ";")
									PrintLine(1, "   With " & Strings.Left(tmpTxt, intNextPos - 1))
								Else
									intNextPos = InStr(intK, tmpTxt, ";")
									If intPos = 0 Then
										intPos = intNextPos
										PrintLine(1, "      .Text = """ & Mid(tmpTxt, intK, intPos - intK) & """")
									End If
									PrintLine(1, "      .Items.Add(""" & Mid(tmpTxt, intK, intNextPos - intK) & """)")
								End If
								intK = intNextPos
							Next 
							PrintLine(1, "   End With")
						Next 
					End If
				End If 
				PrintLine(1, "End Sub")
			End If
		End If
		' Releases the item arrays after their contents have been written.
		mstrArrComboItems = Nothing
		mstrArrListBoxItems = Nothing
		' Ends the output class; the scratch file is then closed and deleted before file 1 is
		' closed.
		PrintLine(1, "End Class  ' Class " & mstrConvName)
		
		FileClose(2) ' Close input file.
		Kill(strScratchFile)
		FileClose(1)
		Exit Sub
		
Err_GetAccFormCode: 
		' The number is saved before the Select so that the loops above can check it after a
		' Resume Next.
		lngLastErr = Err.Number
		Select Case Err.Number
			' Closes the scratch file and continues at the statement after the one that failed.
			Case 52, 54 'Bad Filename or Number - File Already Open
				FileClose(2)
				Resume Next
			Case 55 ' File Already Open
				FileClose(2)
				' Error 55 comes only from opening the scratch file, so only file 2 is closed
				' before Resume retries the statement that failed; the class file stays open.
				Resume 
			' Closes both files, then continues.
			Case 62 'End of File Read
				FileClose(2)
				FileClose(1)
				Resume Next
			' These errors are ignored and execution continues at the next statement.
			Case 53, 9, 438, 2046 ' Variable Name [Form Module] Not Found
				Resume Next
			' Closes the class file and leaves at once, whether the object is a report or a form.
			Case 2517
				FileClose(1)
				If mblnIsReport Then
					Exit Sub
				Else
					Exit Sub
				End If
			Case -2147417851
				Resume Next
			' Any other error is shown in a message box naming the object and the error, then
			' execution continues.
			Case Else
				If mblnIsReport Then
					MsgBox("GetAccFormCode(Report: " & mstrAcObjName & " - Object: " & mstrObjName & ") - Error #" & Err.Number & vbCrLf & ErrorToString() _
						, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Access to Visual Basic .NET Object Converter (Eval)")
				Else
					MsgBox("GetAccFormCode(Form: " & mstrAcObjName & " - Object: " & mstrObjName & ") - Error #" & Err.Number & vbCrLf & ErrorToString() _
						, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Access to Visual Basic .NET Object Converter (Eval)")
				End If
				Resume Next
		End Select
		
		FileClose(2)
		FileClose(1)
		Exit Sub
	End Sub
End Class
