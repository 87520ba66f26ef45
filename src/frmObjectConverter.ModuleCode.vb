' Converts the code of one Access module into a VB.NET source file. The module's lines are read
' through the Access automation object in pAccessApp and written to a temporary file. That file is
' then read back line by line, and each line passes through an ordered chain of pattern tests that
' rewrite it, comment it out with an "'OC:" prefix, or copy it unchanged into the destination file
' on file number 1. The fields mstrVbDestDir, mstrVbBasName, mstrAcModName and mblnClassMod must
' be set before the call. One On Error handler closes files and chooses per error number whether
' to stop, retry or continue.
Option Strict Off
Option Explicit On

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' If the named module has no lines, the method returns early without writing anything to the
	''' destination file.
	''' </summary>
	Private Sub GetAccModuleCode()

		Dim lngNumLines As Integer
		Dim lngErrNum As Integer
		' intLineNum is a Short, so a module with more than 32767 lines overflows the CShort in
		' the read loop, and the error goes to the Case Else branch of the handler.
		Dim intHeaderDone, intLineNum As Short
		Dim mdlCurr As Microsoft.Office.Interop.Access.Module
		Dim strTmpFile As String
		Dim strObjName As String = ""

		Dim strModuleName As String
		Dim strTmpModName As String
		Dim strSaveBasFile As String = ""

		Dim strCurProcName As String = ""
		Dim strAllCode As String = ""


		strTmpFile = ""
		strCurProcName = ""
		strAllCode = ""
		strModuleName = ""

		intHeaderDone = 0
		lngNumLines = 0
		lngErrNum = 0
		intLineNum = 0

		Err.Clear()

		On Error GoTo GetAccModuleCode_Err

		' File number 1 is the converted output for the whole method, and opening it for Output
		' creates or empties it.
		strSaveBasFile = mstrVbDestDir & mstrVbBasName
		FileOpen(1, strSaveBasFile, OpenMode.Output)

		' The temporary file sits beside the output with a "Mod_" prefix. For example, "Utils.vb"
		' becomes "Mod_Utils.vb".
		strTmpModName = "Mod_" & mstrVbBasName

		strModuleName = mstrAcModName
		strTmpFile = mstrVbDestDir & strTmpModName '  Save a temporary file on disk and read line by line.

		' Any leftover temporary file is deleted so that the write below starts fresh.
		If Len(Dir(strTmpFile)) > 0 Then
			Kill(strTmpFile)
		End If

		With pAccessApp
			lngNumLines = .Modules.Item(strModuleName).CountOfLines

			If lngNumLines > 0 Then
				mdlCurr = pAccessApp.Modules.Item(strModuleName)
				With mdlCurr
					' The loop's upper bound is the sum of both line counts. Blank lines read this
					' way are dropped later by the length test.
					lngNumLines = .CountOfLines + .CountOfDeclarationLines

					strModuleName = .Name
					For intLineNum = 1 To CShort(lngNumLines)
						' Each line is fetched on its own and ended with vbCrLf, so LineInput can
						' split them again when the temporary file is read back. The three
						' trailing vbCrLf pairs only add empty lines, which the length test also
						' drops.
						strAllCode = strAllCode & .Lines(intLineNum, 1) & vbCrLf
					Next intLineNum
					strAllCode = strAllCode & vbCrLf & vbCrLf & vbCrLf

					FileOpen(2, strTmpFile, OpenMode.Output)
					Print(2, strAllCode)
					FileClose(2)
				End With
			Else
				Exit Sub
			End If
		End With

		If lngNumLines > 0 Then
			FileOpen(2, strTmpFile, OpenMode.Input)
		Else
			FileClose(2)
			FileClose(1)
			Kill(strTmpFile)
			Exit Sub
		End If

		' Blank lines are not copied, so the output keeps no empty lines except the one written
		' after each End Function or End Sub.
		Do While Not EOF(2)
			' Reads file line by line
			mvntFileData = LineInput(2)

			If Len(mvntFileData) <> 0 Then

				' Lines beginning with the OPT_COMP or ATTRIB prefixes are dropped entirely. The
				' ElseIf chain applies only the first test that matches. For example, a line
				' holding both "Global" and "As Variant" gets only Global replaced.
				If Not (Strings.Left(mvntFileData, 23) = OPT_COMP) And Not (Strings.Left(mvntFileData, 9) = ATTRIB) Then

					' Option Explicit is kept, with " On" added. The header name is mstrVbBasName
					' up to its first dot, so the name must contain a dot, e.g. "Utils.vb" gives
					' "Module Utils".
					If Strings.Left(mvntFileData, 15) = OPT_EXPL Then
						PrintLine(1, "'OC: Changed Option Explicit to... ")
						PrintLine(1, mvntFileData & " On")
						' intHeaderDone makes sure only the first Option line opens the Class or Module.
						' If the module has no Option line, no header is written, but the closing
						' line at the end still is.
						If intHeaderDone = 0 Then
							If mblnClassMod Then
								PrintLine(1, "Friend Class " & Mid(mstrVbBasName, 1, InStr(mstrVbBasName, ".") - 1))
							Else
								PrintLine(1, "Module " & Mid(mstrVbBasName, 1, InStr(mstrVbBasName, ".") - 1))
							End If
							intHeaderDone = 1
						End If
					ElseIf Strings.Left(mvntFileData, 6) = "Option" Then
						PrintLine(1, "'OC: " & mvntFileData)
						If intHeaderDone = 0 Then
							If mblnClassMod Then
								PrintLine(1, "Friend Class " & Mid(mstrVbBasName, 1, InStr(mstrVbBasName, ".") - 1))
							Else
								PrintLine(1, "Module " & Mid(mstrVbBasName, 1, InStr(mstrVbBasName, ".") - 1))
							End If
							intHeaderDone = 1
						End If
					ElseIf Strings.Left(mvntFileData, 6) = "Global" Then
						PrintLine(1, "'OC: Changed Global to... ")
						PrintLine(1, mvntFileData.Replace("Global", "Public"))
					ElseIf (InStr(mvntFileData, " Set ") > 0 Or InStr(mvntFileData, " Let ") > 0) And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: Let and Set assignments are not supported in VB.NET")
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, "CurrentDb()") > 0 And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf (InStr(mvntFileData, "Declare Function") > 0) Or InStr(mvntFileData, "Declare Sub") > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf (InStr(mvntFileData, CLOSE_CURR_DB) > 0) Or InStr(mvntFileData, NEW_CURR_DB) > 0 Or InStr(mvntFileData, OPEN_CURR_DB) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, SYS_CMD) > 0 And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, AS_DYNA) > 0 Then
						mvntFileData = mvntFileData.Replace(AS_DYNA, "As DataSet")
						PrintLine(1, "'OC: Changed As Dynaset to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, AS_DYNA) > 0 Then
						mvntFileData = mvntFileData.Replace(AS_DYNA, "As DataSet")
						PrintLine(1, "'OC: Changed As RecordSet to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, AS_SNAP) > 0 Then
						mvntFileData = mvntFileData.Replace(AS_SNAP, "As Dataset")
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, AS_TABLE) > 0 Then
						mvntFileData = mvntFileData.Replace(AS_TABLE, "As DataTable")
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, CREATE_DYNA) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, CREATE_SNAP) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, OPEN_QRYDEF) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, OPEN_TABLE) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, DEL_QRYDEF) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, DEL_QRYDEF) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, EXE_SQL) > 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, "As QueryDef") > 0 Then
						' Like the other type rewrites, this replaces every occurrence in the line
						' and then writes the new line below a note.
						mvntFileData = mvntFileData.Replace("As QueryDef", "As dao.QueryDef")
						PrintLine(1, "'OC: Changed As QueryDef to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "As Variant") > 0 Then
						mvntFileData = mvntFileData.Replace("As Variant", "As Object = Nothing")
						PrintLine(1, "'OC: Changed As Variant to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "As Database") > 0 Then
						mvntFileData = mvntFileData.Replace("As Database", "As dao.Database")
						PrintLine(1, "'OC: Changed As Database to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, AS_TABLE) > 0 Then
						mvntFileData = mvntFileData.Replace(AS_TABLE, "As DataTable")
						PrintLine(1, "'OC: Changed As Table to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "Err ") > 0 Then
						mvntFileData = mvntFileData.Replace("Err ", "Err.Number ")
						PrintLine(1, " 'OC: Changed Err to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "Err()") > 0 Then
						mvntFileData = mvntFileData.Replace("Err()", "Err.Number ")
						PrintLine(1, " 'OC: Changed Err() to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "IsNull") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("IsNull ", "IsDBNull")
						PrintLine(1, " 'OC: Changed IsNull to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "MsgBox ") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("MsgBox ", "MessageBox.Show ")
						PrintLine(1, " 'OC: Changed MsgBox to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "Me![") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("![", "(")
						mvntFileData = mvntFileData.Replace("].", ").")
						mvntFileData = mvntFileData.Replace("])", ")")
						mvntFileData = mvntFileData.Replace("!", ".")

						PrintLine(1, " 'OC: Changed 'Me![' to 'Me(' and '].' to '.)' and 'Me!' to 'Me.'")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "Me!") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("!", ".")
						PrintLine(1, " 'OC: Changed Me! to...")
						PrintLine(1, mvntFileData)
					ElseIf (InStr(mvntFileData, "Forms!") > 0 Or InStr(mvntFileData, "Reports!") > 0) And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, "DoEvents()") > 0 And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, "Application.") > 0 And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf ((InStr(mvntFileData, "DLookup") > 0 Or InStr(mvntFileData, "DFirst") > 0 Or InStr(mvntFileData, "DLast") > 0) Or InStr(mvntFileData, "DMin") Or InStr(mvntFileData, "DMax") > 0) And InStr(mvntFileData, "If") = 0 Then
						PrintLine(1, "'OC: " & mvntFileData)
					ElseIf InStr(mvntFileData, "Chr$") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("Chr$", "Chr")
						PrintLine(1, " 'OC: Changed Chr$ to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, "As Currency") > 0 And InStr(mvntFileData, "If") = 0 Then
						mvntFileData = mvntFileData.Replace("As Currency", "As Decimal")
						PrintLine(1, " 'OC: Changed As Currency to...")
						PrintLine(1, mvntFileData)
					ElseIf InStr(mvntFileData, DO_CMD) > 0 Then
						' The method name taken from the DoCmd line picks the rewrite. Names with
						' no case of their own are commented out.
						mstrCmdStr = ExtractDoCmdMethod(Trim(mvntFileData))
						Select Case mstrCmdStr

							Case "Beep"
								PrintLine(1, "Beep ' " & mvntFileData)

							Case "Close"
								' Lines that are already comments are copied unchanged rather than
								' converted.
								If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
									strObjName = ExtractObjName(Trim(mvntFileData))
									If Len(strObjName) Then
										' An extracted name containing a comma is left as a
										' commented-out line instead of being turned into a Close
										' call.
										If InStr(strObjName, ",") = 0 Then
											strObjName = ChkObjName(strObjName)
											PrintLine(1, " 'OC: Changed DoCmd.Close to...")
											PrintLine(1, strObjName & ".Close() '" & mvntFileData)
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
									strObjName = ExtractObjName(Trim(mvntFileData))
									If Len(strObjName) Then
										strObjName = ChkObjName(strObjName)
										PrintLine(1, " 'OC: Changed GotoControl to...")
										PrintLine(1, strObjName & ".Focus()   ' " & mvntFileData)
									Else
										PrintLine(1, "'OC: " & mvntFileData)
									End If
								Else
									PrintLine(1, mvntFileData)
								End If

							Case "HourGlass"
								' InStr returns a position, and any nonzero value counts as True
								' here, so "True" anywhere in the line selects the wait cursor.
								If InStr(mvntFileData, "True") Then
									PrintLine(1, "'OC: Changed Screen.MousePointer = vbHourGlass to...")
									PrintLine(1, "Screen.MousePointer = System.Windows.Forms.Cursors.WaitCursor ' " & mvntFileData)
								Else
									PrintLine(1, "'OC: Changed Screen.MousePointer = HourGlass to...")
									PrintLine(1, "Screen.MousePointer = System.Windows.Forms.Cursors.Default ' " & mvntFileData)
								End If

							Case "OpenForm"
								' For OpenForm, a line starting with an apostrophe matches no
								' branch, so nothing is written for it.
								If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
									strObjName = ExtractObjName(Trim(mvntFileData))
									If Len(strObjName) = 0 Then
										PrintLine(1, "'OC: " & mvntFileData)
									Else
										strObjName = ChkObjName(strObjName)
										PrintLine(1, "'OC: Changed OpenForm to .Show()")
										PrintLine(1, strObjName & ".Show ' " & mvntFileData)
									End If
								End If

							Case "Requery"
								If Strings.Left(Trim(mvntFileData), 1) <> "'" Then
									strObjName = ExtractObjName(Trim(mvntFileData))
									If Len(strObjName) Then
										strObjName = ChkObjName(strObjName)
										PrintLine(1, "'OC: Changed Requery to...")
										PrintLine(1, strObjName & ".Refresh()   ' " & mvntFileData)
									Else
										PrintLine(1, "'OC: " & mvntFileData)
									End If
								Else
									PrintLine(1, mvntFileData)
								End If

							Case Else
								PrintLine(1, "'OC: " & mvntFileData)

						End Select
					ElseIf mvntFileData = "End Function" Or mvntFileData = "End Sub" Then
						PrintLine(1, mvntFileData)
						PrintLine(1)
					Else
						PrintLine(1, mvntFileData)
					End If
				End If
			End If
		Loop

		' mblnClassMod is cleared after a class is closed, so the next call defaults to Module
		' unless the flag is set again.
		If lngNumLines > 0 Then
			If mblnClassMod Then
				PrintLine(1, "End Class")
				mblnClassMod = False
			Else
				PrintLine(1, "End Module")
			End If
		End If

		' The temporary file is closed before it is deleted. The output is closed last.
		FileClose(2)
		Kill(strTmpFile)
		FileClose(1)

		mdlCurr = Nothing

		Exit Sub

GetAccModuleCode_Err:

		' Error numbers 52 and 54 close both files and leave the method.
		lngErrNum = Err.Number
		Select Case Err.Number
			Case 52, 54 ' 52 Bad File Name Or Number 54 Bad File Mode
				FileClose(2)
				FileClose(1)
				Exit Sub
			' Error 55 closes both files and deletes the temporary file. Resume then retries the
			' statement that failed.
			Case 55 ' 55 File already open
				FileClose(2)
				FileClose(1)
				Kill(strTmpFile)
				Resume
			' Error 62 closes both files and continues with the statement after the one that
			' failed.
			Case 62
				FileClose(2)
				FileClose(1)
				Resume Next
			' These error numbers are ignored, and execution goes on with the next statement.
			Case 17, 53, 438, 2046
				Resume Next
			' Only the output file is closed for these numbers before leaving the method.
			Case 2517, 2487
				FileClose(1)
				Exit Sub
			' Any other error is shown to the user with the module name. Both files are closed,
			' and Resume Next continues from the statement after the failure.
			Case Else
				MsgBox("GetAccModuleCode(" & strModuleName & ") - Error #" & Err.Number & " " & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				FileClose(2)
				FileClose(1)
				Resume Next
		End Select
	End Sub

End Class
