Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	'****************************************************************************
	'**** BEGIN MODULE-LEVEL VARIABLE DECLARATIONS
	'****************************************************************************
	
	'****************************************************************************
	'**** END MODULE-LEVEL VARIABLE DECLARATIONS
	'****************************************************************************
	
	
	
	'====================================================================
	'
	'Name:	GetVbDataCtlProps
	'
	'When:	11/10/98
	'
	'What:	Writes the VB Data Control properties string to the output
	'		file depending upon if this app is converting from A2 to 97
	' 		or 2000 to 97 and if TAB# was specified in the Macro for
	'		this Form or Sub.
	'
	'Input:	TempCode file open with data stored in FileNumber.
	'
	'Output:	TempCode file with changes applied.
	'
	'Called by: ConvertStatement...().
	'
	'Revisions:
	'
	'	3/1/99		Changed To Access Form Object.
	' 	05/18/00	Updated for 2000.
	'====================================================================
	
	Public Sub GetVbDataCtlProps()
		
		Dim strCtlName As String 		'Will hold this data control's name.
		Dim strDataCtlSource As String 'Will hold this data control's source.
		
		strCtlName = ""
		strDataCtlSource = ""
		
		' The counter is shared by all three writers and raised before the name is built, so names
		' run Data1, Data2, ... across the form. LTrim drops the leading space Str gives positive
		' numbers.
		mlngNumDataCtls = mlngNumDataCtls + 1
		strCtlName = "Data" & LTrim(Str(mlngNumDataCtls))
		
		Err.Clear()
		On Error GoTo PROC_ERR
		
		' Set before anything is written and never cleared here, so it stays True even if a later
		' line fails.
		mblnDataCtl = True
		
		PrintLine(3, "   Begin VB.Data " & strCtlName)
		PrintLine(3, "      Caption           = """ & strCtlName & """")
		
		If mblnAccess97 Then
			PrintLine(3, "      Connect           = ""Access""")
		Else 'Access 2000
			PrintLine(3, "      Connect           = ""Access 2000;""")
		End If
		
		PrintLine(3, "      DatabaseName      = """ & mstrDbName & """")
		PrintLine(3, "      Height            = " & 330)
		' 60 keeps the control off the tab control's border. Outside a tab it sits at the left
		' edge.
		PrintLine(3, "      Left              = " & IIf(mblnInTabCtl, 60, 0))
		PrintLine(3, "      Options           = 0")
		
		If mblnIsReport Then
			
			' Uses the main report's record source. Only GetSubFormDataCtlProps reads the
			' sub-object.
			With mrptCurr
				strDataCtlSource = Trim(.RecordSource)
				
				' Only sources starting with SELECT or TRANSF (SQL text) are cleaned. Table and
				' query names are written as they are.
				If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
					strDataCtlSource = StripCRLF(strDataCtlSource)
					' IIf evaluates both branches, so ReplaceDoubleQuotes runs on every SQL
					' source; the test only chooses which result is kept.
					strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
				End If
				
				PrintLine(3, "      RecordSource      = """ & strDataCtlSource & """")
			End With
			
		Else
			
			With mfrmCurr
				strDataCtlSource = Trim(.RecordSource)
				
				If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
					strDataCtlSource = StripCRLF(strDataCtlSource)
					strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
				End If
				
				PrintLine(3, "      RecordSource      = """ & strDataCtlSource & """")
			End With
			
		End If
		
		' Pins the 330-high control to the bottom edge. An object height of 5000 gives Top = 4670.
		PrintLine(3, "      Top               = " & (mlngObjHeight - 330))
		PrintLine(3, "      Width             = " & 1440)
		PrintLine(3, "   End")
		
		Exit Sub
		
		
PROC_ERR: 
		
		MsgBox("GetVbDataCtlProps() - Error #" & Err.Number & vbNewLine & ErrorToString(),  _
			MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
		' The error is reported and the failing line skipped, so the Begin/End block is still
		' closed in the output.
		Resume Next
		
	End Sub
	
	
	
	
	
	
	'====================================================================
	'
	'Name:  GetVbReportDataCtlProps
	'
	'When:  3/8/99
	'
	'What:  Writes the VB Data Control properties string to the output
	'       file depending upon if this app is converting from A2 to 97
	'       or 2000 to 97 and if TAB# was specified in the Macro for
	'       this Form or Sub.
	'
	'Input: TempCode file open with data stored in FileNumber.
	'
	'Output:  TempCode file with changes applied.
	'
	'Called by: ConvertStatement...().
	'
	'Revisions:
	' 	05/18/00	Updated for 2000.
	'
	'====================================================================
	
	Public Sub GetVbReportDataCtlProps()
		
		Dim strCtlName As String 		'Will hold this data control's name.
		Dim strDataCtlSource As String 'Will hold this data control's source.
		
		strCtlName = ""
		strDataCtlSource = ""
		
		mlngNumDataCtls = mlngNumDataCtls + 1
		strCtlName = "Data" & LTrim(Str(mlngNumDataCtls))
		
		Err.Clear()
		On Error GoTo PROC_ERR
		
		mblnDataCtl = True
		
		' Same output as GetVbDataCtlProps, but written to file number 1 instead of 3. The caller
		' must have that file open.
		PrintLine(1, "   Begin VB.Data " & strCtlName)
		PrintLine(1, "      Caption           = """ & strCtlName & """")
		
		If mblnAccess97 Then
			PrintLine(1, "      Connect           = ""Access""")
		Else 'Access 2000
			PrintLine(1, "      Connect           = ""Access 2000;""")
		End If
		
		PrintLine(1, "      DatabaseName      = """ & mstrDbName & """")
		PrintLine(1, "      Height            = " & 330)
		PrintLine(1, "      Left              = " & IIf(mblnInTabCtl, 60, 0)) 'When insert, left=60 if in tab.
		PrintLine(1, "      Options           = 0")
		
		If mblnIsReport Then
			
			With mrptCurr
				strDataCtlSource = Trim(.RecordSource)
				
				If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
					strDataCtlSource = StripCRLF(strDataCtlSource)
					strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
				End If
				
				PrintLine(1, "      RecordSource      = """ & strDataCtlSource & """")
			End With
			
		Else
			
			With mfrmCurr
				strDataCtlSource = Trim(.RecordSource)
				
				If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
					strDataCtlSource = StripCRLF(strDataCtlSource)
					strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
				End If
				
				PrintLine(1, "      RecordSource      = """ & strDataCtlSource & """")
			End With
			
		End If
		
		PrintLine(1, "      Top               = " & (mlngObjHeight - 330))
		PrintLine(1, "      Width             = " & 1440)
		PrintLine(1, "   End")
		
		Exit Sub
		
		
PROC_ERR: 
		
		MsgBox("GetVbReportDataCtlProps() - Error #" & Err.Number & vbNewLine & ErrorToString(),  _
			MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
		
	End Sub
	
	
	
	'====================================================================
	'
	'Name:	GetSubFormDataCtlProps
	'
	'When:	11/11/98
	'
	'What:	Positions sub-data control on the forms and reports design
	'		grid and writes the properties to the frame file.  The
	'		properties vary slightly depending upon weither the
	'		conversion is from Access 2 or Access 97.
	'
	'Input:	TempCode file open with data stored in FileNumber.
	'
	'Output:	TempCode file with changes applied.
	'
	'Called by: ConvertStatement...() (for frames only).
	'
	'Revisions:
	'
	'	3/1/99	Changed To Access Form Object.
	' 05/18/00	Updated for 2000.
	'====================================================================
	
	Public Sub GetSubFormDataCtlProps()
		
		Dim strCtlName As String 		'Will hold this data control's name.
		Dim strDataCtlSource As String 'Will hold this data control's source.
		Dim intCtlLeft As Integer 		'Will hold the control's X pos.
		Dim intCtlTop As Integer			'Will hold the control's Y pos.
		
		intCtlLeft = 0
		intCtlTop = 0
		strCtlName = ""
		strDataCtlSource = ""
		
		mlngNumDataCtls = mlngNumDataCtls + 1
		strCtlName = "Data" & LTrim(Str(mlngNumDataCtls))
		
		Err.Clear()
		On Error GoTo PROC_ERR
		
		mblnDataCtl = True
		
		
		' This is a module-level field, so the three-space indent stays set after this sub
		' returns. The extra indent nests the block one level inside its container.
		mstrNumSpcs = Space(3)
		
		PrintLine(3, mstrNumSpcs & "   Begin VB.Data " & strCtlName)
		PrintLine(3, mstrNumSpcs & "      Caption           = """ & strCtlName & """")
		
		If mblnAccess97 Then
			PrintLine(3, mstrNumSpcs & "      Connect           = ""Access""")
		Else 'Access 2000
			PrintLine(3, mstrNumSpcs & "      Connect           = ""Access 2000;""")
		End If
		
		PrintLine(3, mstrNumSpcs & "      DatabaseName      = """ & mstrDbName & """")
		PrintLine(3, mstrNumSpcs & "      Height            = " & 330)
		
		' Each data control is 1440 twips wide, and controls are laid side by side after any ADO
		' data controls already placed. The counter was raised above, so the first control with no
		' ADO controls gets 0. The second control with one ADO control gets (2 + 1) * 1440 - 1440
		' = 2880.
		intCtlLeft = ((mlngNumDataCtls + mintNumAdoCtls) * 1440) - 1440
		
		'If exceedes in-tab ctl width then set to 60.
		'Else if not in tabctrl, then control if exceeds form/report's width.
		'Then if exceeds, set intCtlLeft to 0
		If mblnInTabCtl Then
			' When the next 1440 would pass the tab area's right edge, the control returns to the
			' tab's inner margin of 60 instead of 0.
			If (intCtlLeft + 1440) > mintTabWidth Then intCtlLeft = 60
		ElseIf mblnIsReport Then 
			' Outside a tab, an overflowing control wraps back to the left edge of the report or
			' form.
			If (intCtlLeft + 1440) > mrptCurr.Width Then intCtlLeft = 0
		Else
			If (intCtlLeft + 1440) > mfrmCurr.Width Then intCtlLeft = 0
		End If
		
		PrintLine(3, mstrNumSpcs & "      Left              = " & intCtlLeft)
		PrintLine(3, mstrNumSpcs & "      Options           = 0")
		
		If mblnIsReport Then
			
			' The sub-report's own record source is used here, not the parent's.
			strDataCtlSource = Trim(mrptSub.RecordSource)
			
			If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
				strDataCtlSource = StripCRLF(strDataCtlSource)
				strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
			End If
			
			PrintLine(3, mstrNumSpcs & "      RecordSource      = """ & strDataCtlSource & """")
			
		Else
			
			strDataCtlSource = Trim(mfrmSub.RecordSource)
			
			If Strings.Left(strDataCtlSource, 6) = UCase("SELECT") Or Strings.Left(strDataCtlSource, 6) = UCase("TRANSF") Then
				strDataCtlSource = StripCRLF(strDataCtlSource)
				strDataCtlSource = IIf(InStr(strDataCtlSource, """") > 0, ReplaceDoubleQuotes(strDataCtlSource), strDataCtlSource)
			End If
			
			PrintLine(3, mstrNumSpcs & "      RecordSource      = """ & strDataCtlSource & """")
			
		End If
		
		'Since a sub-report's controls' must move down by 30 on VB report's, then
		'we have to move the DATA class lower by this 30.
		
		intCtlTop = IIf(mblnInTabCtl, mlngObjHeight - 300, mlngObjHeight - 330)
		
		' Inside a tab the offset is 300, not 330. With height 4000, Top is 3700 in a tab and 3670
		' otherwise.
		PrintLine(3, mstrNumSpcs & "      Top               = " & intCtlTop)
		PrintLine(3, mstrNumSpcs & "      Width             = " & 1440)
		PrintLine(3, mstrNumSpcs & "   End   '" & strCtlName)
		
		Exit Sub
		
		
PROC_ERR: 
		
		' Errors here are skipped without a message and writing continues.
		Resume Next
		
	End Sub
End Class
