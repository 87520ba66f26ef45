#Region "Imports statements"

Imports Microsoft.Office.Interop.Access
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

#End Region

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	'Parameter declarations for form/module conversions.
	
	''' <summary>
	''' Converts the selected Access forms and modules, or all of them when blnConvertAllObjs is
	''' True, then writes a project file and shows a summary.
	''' </summary>
	Private Sub ConvertObjects(ByRef blnConvertAllObjs As Boolean)
		Dim strForm As String = ""
		Dim intArrCtr As Short
		Dim strLabelName As String
		Dim blnErr3581 As Boolean
		
		Dim intObjCtr As Short 'Counter of all converted Objects.
		Dim intAcFormCtr As Short 'Loop counter for the Access Form list.
		Dim intFormCtr As Short
		Dim intModCtr As Short
		Dim blnFormSel As Boolean 'Flag for checking whether the current Object is an Access Form.
		
		Dim blnObjSel As Boolean 'Flag for checking whether an Object is selected.
		Dim strTmpForm As String 'Temporary string to store the last converted Form name.
		
		Dim strPathName As String 'Temporary string to store the Proj path\name.
		
		Dim strFormList As String 'Temporary string to store the converted Form list.
		
		Dim strFormMsg As String 'Temporary string to store the logged Form messages.
		Dim strModMsg As String 'Temporary string to store the logged Module messages.
		Dim blnDuplForms As Boolean 'String to flag whether Duplicate Forms exist.
		
		Dim intErrNum As Integer
		strTmpForm = "" 'Initialize the temporary string.
		strPathName = "" 'Initialize the temporary string.
		strLabelName = "" 'Initialize the temporary string.
		
		strFormList = "" 'Initialize the temporary string.
		strFormMsg = "" 'Initialize the temporary string.
		strModMsg = "" 'Initialize the temporary string.
		
		intErrNum = 0 'Initialize the temporary integer.
		intObjCtr = 0 'Initialize the Object counter.
		intArrCtr = 0 'Initialize the loop counter.
		intAcFormCtr = 0 'Initialize the Access Form loop counter.
		intFormCtr = 0 'Initialize the Form counter.
		intModCtr = 0 'Initialize the Module counter.
		
		Dim datStart As Date
		Dim datEnd As Date
		Dim tmeElapsed As TimeSpan
		Dim strMinutes As String = ""
		Dim strSeconds As String = ""
		Dim strTime As String = ""
		
		' ReDim to 1 gives slots 0 and 1. The result arrays are written at the top slot and then
		' grown by one, so entries sit at 1..n, slot 0 stays empty and the top slot is blank.
		ReDim mstrArrAcForms(1)
		ReDim mstrArrVbFrms(1)
		ReDim mstrArrVbMods(1)
		ReDim mstrArrDesigners(1)
		ReDim mstrArrFormNames(1)
		
		' The conversion loop converts only selected items, so selecting every item makes it
		' convert all of them.
		If blnConvertAllObjs Then
			'... Select all list items to convert.
			For intArrCtr = 0 To lstObjects.Items.Count - 1
				lstObjects.Items.Item(intArrCtr).Selected = True
			Next intArrCtr
			blnObjSel = True
		Else
			' Only checks that something is selected; strForm is cleared again before the
			' conversion loop.
			For intArrCtr = 0 To lstObjects.Items.Count - 1
				If lstObjects.Items.Item(intArrCtr).Selected Then
					strForm = lstObjects.Items.Item(intArrCtr).Text
					blnObjSel = True
					Exit For
				End If
			Next 
		End If
		
		If Not blnObjSel Then
			MsgBox("Please select a Form or Module to convert from the displayed list first.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
			Exit Sub
		Else
			'... Retrieve the Access database name... and Visual Basic .NET Project directory.
			If Not GetOutputDir Then
				Exit Sub
			End If
		End If
		
		' Set after the early exits, so the selection and output folder checks are not covered by
		' this handler.
		On Error GoTo HandleError
		
		' Counts every list item, selected or not. The loop and progress bar walk them all and
		' convert only the selected ones.
		mintNumObjs = CShort(lstObjects.Items.Count)
		
		If mintNumObjs = 0 Then
			MsgBox("There are no Forms or Modules to convert.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
		Else
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			
			datStart = VB.DateAndTime.TimeOfDay 'Get the start time of the conversion.
			
			'... Display the progress percentage bar for the Converting Object operation.
			strFormList = IIf(mintNumObjs = 1, "Converting Object...", "Converting Objects...")
			lblCurDb.Visible = False
			lblPct.Visible = True
			lblPercent.Visible = True
			
			With ProgressBar1.Item(5)
				.Visible = True
				.Value = .Minimum
				' Value runs from 0 to the count minus one, so the bar never reaches Maximum
				' during the loop.
				.Maximum = mintNumObjs
			End With
			
			
			'... Loop through the Access Form list.
			For intArrCtr = 0 To lstForms.Items.Count - 1
				' Form names fill from slot 0 and the array grows after each one, so at least one
				' blank slot always follows the last name; the lookup below relies on that blank
				' as its end marker.
				mstrArrAcForms(intArrCtr) = lstForms.Items.Item(intArrCtr).Text
				ReDim Preserve mstrArrAcForms(UBound(mstrArrAcForms) + 1)
			Next intArrCtr
			
			strTmpForm = "" 'Initialize the previous name.
			strForm = "" 'Initialize the current name.
			'... Loop through the entire Object list comparing those
			'... NOT selected with previously converted Forms.
			For intArrCtr = 0 To mintNumObjs - 1
				' Reset for each object so an earlier failure does not skip this one.
				intErrNum = 0 'Initialize the error number.
				ProgressBar1.Item(5).Value = intArrCtr
				strLabelName = lstObjects.Items.Item(intArrCtr).Text
				
				'... Display the current Access Object that is being converted.
				If intArrCtr > 1 Then
					If blnFormSel Then
						lblPct.Text = "Form: " & strLabelName
						' The "##" format rounds to a whole number: object 3 of 8 gives 37.5,
						' shown as "38%".
						lblPercent.Text = VB6.Format(intArrCtr / mintNumObjs * 100, "##") & "%"
					Else
						lblPct.Text = "Module: " & strLabelName
						lblPercent.Text = VB6.Format(intArrCtr / mintNumObjs * 100, "##") & "%"
					End If
				Else
					lblPct.Text = "Object: " & strLabelName
					lblPercent.Text = VB6.Format(intArrCtr / mintNumObjs * 100, "##") & "%"
				End If
				
				
				If lstObjects.Items.Item(intArrCtr).Selected Then
					strForm = lstObjects.Items.Item(intArrCtr).Text
					Me.Refresh()
					' Only a repeat of the previous selected name is caught. When a form and a
					' module with the same name sit next to each other in the list, the second is
					' skipped and reported as a duplicate.
					If strForm <> strTmpForm Then
						strTmpForm = strForm
						' Stopping at the first blank means a name not found among the Access
						' forms is handled as a module. With no forms listed, slot 0 is blank and
						' every object is a module.
						For intAcFormCtr = 0 To UBound(mstrArrAcForms) - 1
							If Len(mstrArrAcForms(intAcFormCtr)) = 0 Then
								blnFormSel = False
								Exit For
							ElseIf strForm = mstrArrAcForms(intAcFormCtr) Then 'Means it's a Form.
								blnFormSel = True
								Exit For
							End If
						Next intAcFormCtr
						
						If blnFormSel Then
							mblnContForm = False
							mblnDataRepeater = False
							mblnImage = False
							mblnComboList = False
							mblnListBoxList = False
							mblnAutoScrollForm = False
							mintNumGridViews = 0 'Init the counter for Grid views.
							mintNumGridInits = 0 'Init the counter for Grid initializations.
							mintNumGridWiths = 0 'Init the counter for Grid With statements.
							
							If IsSampleFormName(strForm) Then
								pAccessApp.DoCmd.OpenForm(strForm, AcFormView.acDesign, , , AcFormOpenDataMode.acFormPropertySettings, AcWindowMode.acHidden) 'Open the selected Form but hidden.
								System.Windows.Forms.SendKeys.Send("{F5}") 'Refresh the Form for accuracy.
								
								' After a failed open, the handler resumes here with intErrNum
								' holding the error; 2601, 2046 and 7961 mean the form is not
								' converted.
								If intErrNum <> 2601 And intErrNum <> 2046 And intErrNum <> 7961 Then
									mfrmCurr = pAccessApp.Forms(strForm)
									SetupFormNames(strForm)
									
									GetAccFormProps() 'Get the Form and Control properties list.
									CreateVBForm() 'Create the Form file.
									GetAccFormCode() 'Get the Form code and save to the file.
									FileClose(1)
									
									' Keeps the converted count at or below the list count.
									If intObjCtr < mintNumObjs Then
										intObjCtr = intObjCtr + 1
										intFormCtr = intFormCtr + 1
										
										' Forms over 254 controls are still converted; their names
										' are kept for the note in the summary.
										If mlngNumControls > 254 Then
											mstrArrFormNames(UBound(mstrArrFormNames)) = strForm & " has" & Str(mlngNumControls) & " controls."
											ReDim Preserve mstrArrFormNames(UBound(mstrArrFormNames) + 1)
											blnErr3581 = True
										End If
										mstrArrVbFrms(UBound(mstrArrVbFrms)) = pstrCnvFrm
										ReDim Preserve mstrArrVbFrms(UBound(mstrArrVbFrms) + 1)
										
										mstrArrDesigners(UBound(mstrArrDesigners)) = mstrDesignerName
										ReDim Preserve mstrArrDesigners(UBound(mstrArrDesigners) + 1)
									End If
								End If
							End If
						Else
							'... Else it's just an Access Module to convert.
							pAccessApp.DoCmd.OpenModule(strForm)
							' Returns activation to this window after Access opens the module.
							Me.Activate()
							
							If intErrNum <> 2601 And intErrNum <> 7961 Then
								SetupModNames(strForm)
								
								' A module with no lines is reported and is neither counted nor
								' listed.
								If pAccessApp.Modules.Item(strForm).CountOfLines > 0 Then
									GetAccModuleCode() 'Get the Module code and save to the file.
									If intObjCtr < mintNumObjs Then
										intObjCtr = intObjCtr + 1
										intModCtr = intModCtr + 1
										
										ReDim Preserve mstrArrVbMods(UBound(mstrArrVbMods) + 1)
										mstrArrVbMods(UBound(mstrArrVbMods) - 1) = pstrCnvMod
									End If
									mblnAddMod = True
								Else
									MsgBox("Module " & strForm & " does not have any code.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
								End If
							End If
						End If
					Else
						blnDuplForms = True
					End If
				End If
			Next intArrCtr
			
			' When nothing was converted, no project file is written.
			If intObjCtr > 0 Then
				
				' An empty pstrCnvFrm is taken to mean no form was converted. A single form or
				' module names the project, otherwise the database does. The text before the first
				' dot is used, so "Orders.mdb" gives "Orders.vbproj".
				If Len(pstrCnvFrm) = 0 Then
					If intModCtr = 1 Then
						strPathName = VB.Left(pstrCnvMod, InStr(pstrCnvMod, ".") - 1) & ".vbproj"
					Else
						strPathName = VB.Left(mstrDbName, InStr(mstrDbName, ".") - 1) & ".vbproj"
					End If
				Else
					If intFormCtr = 1 Then
						strPathName = VB.Left(pstrCnvFrm, InStr(pstrCnvFrm, ".") - 1) & ".vbproj"
					Else
						strPathName = VB.Left(mstrDbName, InStr(mstrDbName, ".") - 1) & ".vbproj"
					End If
				End If
				
				If intObjCtr = 1 Then
					If VB.Right(pstrCnvFrm, 3) = "frm" Then
						strFormList = "Successfully converted Access Form: " & strForm & " to Visual Basic .NET Form: " & pstrCnvFrm & "." & vbCrLf & vbCrLf
						If mlngNumControls > 254 Then
							strFormList = strFormList & "NOTE: There are" & Str(mlngNumControls) & " controls in the current Form. Too many controls on a Form may cause Visual Basic to crash. Refer to the online Help for more information." & vbCrLf & vbCrLf
						End If
					Else
						strFormList = "Successfully converted Access Module: " & strForm & " to Visual Basic .NET Module: " & pstrCnvFrm & "." & vbCrLf & vbCrLf
					End If
				Else
					' Chooses the word for the count: 1 gives "Form", 2 or more gives "Forms", 0
					' gives an empty string.
					strFormMsg = IIf(intFormCtr > 1, "Forms", IIf(intFormCtr = 0, "", "Form"))
					strModMsg = IIf(intModCtr > 1, "Modules", IIf(intModCtr = 0, "", "Module"))
					
					If intFormCtr > 0 And intModCtr > 0 Then
						strFormList = "Successfully converted " & LTrim(Str(intFormCtr)) & " Access " & strFormMsg & " and " & LTrim(Str(intModCtr)) & " " & strModMsg & " to Visual Basic .NET. " & vbCrLf & vbCrLf
						If blnErr3581 Then
							' Names were stored from slot 1 with a blank top slot, so UBound minus
							' one is their count: two oversized forms sit at 1 and 2 with UBound
							' 3, giving 2. This reuses intFormCtr after the success message has
							' used it.
							intFormCtr = UBound(mstrArrFormNames) - 1
							If intFormCtr = 1 Then
								strFormList = strFormList & "NOTE: The following Form contains too many controls..." & vbCrLf & vbCrLf
							Else
								strFormList = strFormList & "NOTE: The following" & Str(intFormCtr) & " Forms contain too many controls..." & vbCrLf & vbCrLf
							End If
							' Slot 0 is never filled, so it is skipped.
							For intArrCtr = 0 To intFormCtr
								If intArrCtr <> 0 Then
									strFormList = strFormList & "Form " & mstrArrFormNames(intArrCtr) & vbCrLf
								End If
							Next intArrCtr
							strFormList = strFormList & vbCrLf & "This exceeds the Visual Basic limit of " & 254 & " control names for a Form. Too many controls on a Form may cause Visual Basic to crash. Refer to the online Help for more information." & vbCrLf & vbCrLf
						End If
					ElseIf intFormCtr > 0 And intModCtr = 0 Then 
						strFormList = "Successfully converted " & LTrim(Str(intFormCtr)) & " Access " & strFormMsg & " to Visual Basic .NET " & strFormMsg & ". " & vbCrLf & vbCrLf
						If blnErr3581 Then
							intFormCtr = UBound(mstrArrFormNames) - 1
							If intFormCtr = 1 Then
								strFormList = strFormList & "NOTE: The following Form contains too many controls..." & vbCrLf & vbCrLf
							Else
								strFormList = strFormList & "NOTE: The following" & Str(intFormCtr) & " Forms contain too many controls..." & vbCrLf & vbCrLf
							End If
							For intArrCtr = 0 To intFormCtr
								If intArrCtr <> 0 Then
									strFormList = strFormList & "Form " & mstrArrFormNames(intArrCtr) & vbCrLf
								End If
							Next intArrCtr
							strFormList = strFormList & vbCrLf & "This exceeds the Visual Basic limit of " & 254 & " control names for a Form. Too many controls on a Form may cause Visual Basic to crash. Refer to the online Help for more information." & vbCrLf & vbCrLf
						End If
					Else
						strFormList = "Successfully converted " & LTrim(Str(intModCtr)) & " Access " & strModMsg & " to Visual Basic .NET " & strModMsg & ". " & vbCrLf & vbCrLf
					End If
				End If
				
				strFormList = strFormList & "A Visual Basic Project file: " & strPathName & " is saved in directory: " & mstrVbDestDir & vbCrLf & vbCrLf
				
				If blnDuplForms Then 'Duplicate Form names exist in the datbase.
					strFormList = strFormList & "Note: Duplicate Form and Module names exist in the database. " & vbCrLf & "Only the Form was converted." & vbCrLf & vbCrLf
				End If
				
				'... Get the end time of the conversion.
				datEnd = Date.Now
				
				'Calculate the elapsed time.
				tmeElapsed = datEnd.Subtract(datStart)
				tmeElapsed = datEnd.Subtract(datStart)
				
				'Pad the minutes to two digits.
				If tmeElapsed.Minutes < 10 Then
					strMinutes = "0" & tmeElapsed.Minutes
				Else
					strMinutes = CStr(tmeElapsed.Minutes)
				End If
				
				'Pad the seconds to two digits.
				If tmeElapsed.Seconds < 10 Then
					strSeconds = "0" & tmeElapsed.Seconds
				Else
					strSeconds = CStr(tmeElapsed.Seconds)
				End If
				
				strTime = strMinutes & ":" & strSeconds
				' Any time ending in "01" takes the singular, so both "00:01" and "02:01" read
				' "second".
				If VB.Right(strTime, 2) = "01" Then
					strFormList = strFormList & "Conversion completed in: " & strTime & " second."
				Else
					strFormList = strFormList & "Conversion completed in: " & strTime & " seconds."
				End If
				
				'... Create the Visual Basic Project file.
				CreateVbProject(strPathName)
			Else
				strFormList = "Unable to convert Access Forms or Modules to Visual Basic NET."
			End If
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox(strFormList, MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
			lblCurDb.Visible = True
			lblPct.Text = ""
			lblPercent.Text = ""
			
			With ProgressBar1.Item(5)
				.Visible = False
				.Value = .Minimum
			End With
		End If
		
		Exit Sub
HandleError: 
		' Saving the number lets the checks after OpenForm and OpenModule skip an object whose
		' open failed, because Resume Next carries on at the following statement.
		intErrNum = Err.Number
		Select Case Err.Number
			' 9 is subscript out of range. These two resume without marking the object as failed,
			' so its conversion carries on.
			Case 9, 2450
				Resume Next
			Case 2601
				MsgBox("You don't have permission to open Form " & strForm & ".", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
				Resume Next
			Case 7961
				Resume Next
			Case 2046
				' Yes closes the database, quits Access saving all objects and then ends this
				' process at once. No resumes, and intErrNum 2046 makes the form be skipped.
				If MsgBox("Unable to open Form '" & strForm & "'. This may be due to an AutoExec macro running in the database. It is recommended that you stop the program and while holding the Shift-key down, open the database again. " & vbCrLf & vbCrLf & "If you do not stop the program, none of the Objects in the database will be converted." & vbCrLf & vbCrLf & "Stop the program now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then
					With pAccessApp
						.CloseCurrentDatabase()
						.DoCmd.Hourglass(False)
						.Quit(AcQuitOption.acQuitSaveAll)
					End With
					'... Force an EndApp since Access may still be open and it will keep our .exe running...
					'..                          ...as well.
					pAccessApp = Nothing
					End
				Else
					Resume Next
				End If
			Case Else
				MsgBox("ConvertObjects_Click() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				' Resumes at the next statement, so the run continues past any other error.
				Resume Next
		End Select
		
	End Sub
	
	Private Sub CmdConvertQry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertQry.Click
		ConvertQueries(False)
	End Sub
	
	Private Sub CmdConvertQry_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertQry.MouseUp
		' MouseButtons.Left is &H100000 and Right is &H200000, so Button is 1 or 2. Likewise
		' Shift, Control and Alt give 1, 2 and 4 for Shift.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim strTitle As String
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		strTitle = "" 'Initialize the title.
		
		'--Display the online help topic for the query conversion.
		If Button = VB6.MouseButtonConstants.RightButton Then
			System.Windows.Forms.SendKeys.Send("{F1}")
			With hlpVboc
				.SetHelpKeyword(cmdConvertQry, 450)
				.SetHelpNavigator(cmdConvertQry, HelpNavigator.TopicId)
			End With
		End If
	End Sub
End Class
