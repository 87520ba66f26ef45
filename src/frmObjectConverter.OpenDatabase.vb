Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Scripting
Imports System.IO
Imports Access = Microsoft.Office.Interop.Access

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region
	
	Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click

		Dim blnFormByName As Boolean
		Dim lngWinHandle As Integer
		Dim lngRetPVal As Integer
		Dim intAccVersion As Short
		Dim strStartForm As String
		Dim strPrevDb As String
		Dim strAccVersion As String
		Dim strDbPath As String
		Dim strAccessVersion As String
		Dim strWinName As Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString
		Dim strStartUpForm As String
		
		lngWinHandle = 0
		lngRetPVal = 0
		intAccVersion = 0
		strStartForm = ""
		strPrevDb = ""
		strAccVersion = ""
		strDbPath = ""
		strAccessVersion = ""
		strStartUpForm = ""
		strWinName = New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(260)

		' Nearly every handler case ends in Resume Next, which skips only the failing statement
		' and clears Err. Failures during the open are therefore signalled mainly through
		' mblnAccessNotOpen, which is checked after the open.
		On Error GoTo LocalOpenErr
 
        'UPGRADE_ISSUE: Control MeterBar was not upgraded. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="10A9E170-944D-44F1-98AD-2DC18C08ABEB"'
        MeterInit()
        ' The message form is modal and blocks until it is closed. The cursor is reset first so
        ' the dialog does not show the wait cursor.
        If pblnShowMessage = False Then
            Cursor.Current = Cursors.Default
            My.Forms.frmMessage.ShowDialog()
        End If
		
		mblnAttachErr = False
		mblnAccessNotOpen = False
		mblnUseOdbc = False
		
		' The database we are opening
		' Specify the database to use
        With Me.opnFileDlg
            ' The file name is emptied so the dialog never preselects the last file. Cancel exits
            ' before any running Access instance is touched.
            .FileName = ""
            strPrevDb = ""
            .Title = "Open a Microsoft Access Sample Database"
            .Filter = "Access MDB files (*.mdb)|*.mdb|Access ACCDB files (*.accdb)|*.accdb"
            .InitialDirectory = mstrInitDir
            .DefaultExt = "*.mdb"

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                strPrevDb = .FileName
            Else
                Exit Sub
            End If
        End With
		
		
		' This compares the full path. Reopening the current file exits before the running Access
		' instance is closed, so the open database stays intact.
		If strPrevDb = pstrPrevDbSelected Then
			'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			MsgBox("The database that you are attempting to open is already open.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
            Exit Sub
        End If

		' The previous instance is closed before a new one starts, so pAccessApp holds at most one
		' Access session. acQuitSaveAll saves pending changes in the old database.
		If pAccessApp IsNot Nothing Then
			With pAccessApp
				.CloseCurrentDatabase()
				.Quit(Access.AcQuitOption.acQuitSaveAll)
			End With
			'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
			pAccessApp = Nothing
		End If
		
		pstrAccDbName = GetFileFromPath(strPrevDb)
		
		' An empty name ends the open here, before Access is started.
		If pstrAccDbName.Length = 0 Then
			'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			MsgBox("Unable to open database " & pstrAccDbName & ".  The selected file is not a Microsoft Access database, or the database may be corrupted.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")

            Exit Sub
        End If

        ' Only the file name is checked, compared in upper case, so a sample name is accepted from
        ' any folder and in any letter case.
        Select Case UCase(pstrAccDbName)
            Case "ADDRBOOK.MDB", "CONTACT.MDB", "NORTHWIND.MDB", "INVENTRY.MDB", "ORDERS.MDB", "SOLUTIONS.MDB", "NWIND.MDB", "BIBLIO.MDB"
            Case "NORTHWIND 2003.ACCDB", "NORTHWIND 2007.ACCDB"

            Case Else
                'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
                MsgBox(pstrAccDbName & " is not an original Access sample database." & vbNewLine & _
                                   "You can evaluate only the Microsoft Access 97 through 2007 sample databases" & vbNewLine & _
                                   "with this version of the Object Converter. " & vbNewLine & vbNewLine & _
                                   "The Microsoft Access sample databases are: " & vbNewLine & vbNewLine & _
                                   "    ADDRBOOK.MDB" & vbNewLine & _
                                   "    BIBLIO.MDB" & vbNewLine & _
                                   "    CONTACT.MDB" & vbNewLine & _
                                   "    INVENTRY.MDB" & vbNewLine & _
                                   "    NORTHWIND.MDB" & vbNewLine & _
                                   "    NWIND.MDB" & vbNewLine & _
                                   "    ORDERS.MDB" & vbNewLine & _
                                   "    SOLUTIONS.MDB" & vbNewLine & vbNewLine & _
                                   "You can download the original Access sample databases from the MireTro website." & vbNewLine & vbNewLine & _
                                   "To convert your own Microsoft Access databases to Visual Basic .NET, visit the MireTro website at www.miretro.example to order the Object Converter program online.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select

		' Err is cleared here so that the Err.Number check after the open reflects only the
		' automation steps.
		Err.Clear()
		
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
        Cursor.Current = Cursors.WaitCursor

		' The dialog keeps the chosen path so it reopens on that file next time.
		opnFileDlg.FileName = strPrevDb
		
		pAccessApp = StartOfficeApp("Access.Application")
		
		With pAccessApp
			' Access stays hidden during the checks. DoEvents lets pending window messages run
			' before the blocking open call.
			.Visible = False
			System.Windows.Forms.Application.DoEvents()
			
			' The second argument opens the file exclusively, so another process holding it open
			' makes this call fail.
			.OpenCurrentDatabase(strPrevDb, True)
			
			' Bring up a message indicating that the database is being
			' opened and means to enable FileOpen Dialog
			If mblnAccessNotOpen Then
				.CloseCurrentDatabase()
				'UPGRADE_WARNING: Couldn't resolve default property of object .Quit. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
				'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
				pAccessApp = Nothing
				mblnAccessNotOpen = True
                pstrPrevDbSelected = ""
                'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
			Err.Clear()

			'Retrieve & Validate Access Version
			strAccessVersion = .CurrentDb.Properties("StartUpForm").Value
			strAccessVersion = strAccessVersion & " - " & .CurrentDb.Properties("StartUpMenuBar").Value
			' The count is the number of documents in the Forms container, which is the stored
			' forms, not the open ones.
			strAccessVersion = strAccessVersion & " - " & .CurrentDb.Containers("Forms").Documents.Count
		
			' blnFormByName becomes True only on an exact fingerprint match for the chosen file
			' name. Any other value, including a changed form count, is rejected at the next
			' check.
			Select Case UCase(pstrAccDbName)
				Case "ADDRBOOK.MDB"
					If strAccessVersion = "Form.Switchboard - AddressCustomMenuBar - 6" Then blnFormByName = True
				Case "CONTACT.MDB"
					If strAccessVersion = "Switchboard - ContactCustomMenuBar - 12" Then blnFormByName = True
				Case "NORTHWIND.MDB"
					'NorthWind 2000 Access Version
					If strAccessVersion = "Startup - NorthwindCustomMenuBar - 22" Or strAccessVersion = "Startup - 22" Or strAccessVersion = "Main SwitchBoard - 22" Or strAccessVersion = " - NorthwindCustomMenuBar - 21" Or strAccessVersion = " - NorthwindCustomMenuBar - 22" Or strAccessVersion = " - NorthwindCustomMenuBar - 23" Then
						blnFormByName = True
					ElseIf strAccessVersion = " - 48" Or strAccessVersion = "Main Switchboard - 42" Then
						blnFormByName = True
						mblnUseOdbc = True
					End If
					'NorthWind 2002 Access Version
				Case "NORTHWIND.MDB", "NORTHWIND 2003.ACCDB", "NORTHWIND 2007.ACCDB"

					If strAccessVersion = " - 48" Or strAccessVersion = "Main Switchboard - 42" Then
						blnFormByName = True
						mblnUseOdbc = True
					End If
				Case "INVENTRY.MDB"
					If strAccessVersion = "Switchboard - InventryCustomMenuBar - 6" Or strAccessVersion = "Form.Switchboard - InventryCustomMenuBar - 6" Then blnFormByName = True
				Case "ORDERS.MDB"
					If strAccessVersion = "Startup - 8" Then blnFormByName = True
				Case "SOLUTIONS.MDB"
					If strAccessVersion = "Startup - 26" Then blnFormByName = True
				Case "NWIND.MDB"
					If strAccessVersion = "Startup - NorthwindCustomMenuBar - 21" Then blnFormByName = True
				Case "BIBLIO.MDB"
					If strAccessVersion = " - 1" Then blnFormByName = True
				Case Else
					blnFormByName = False
			End Select

			If Not blnFormByName Then
				'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				MsgBox("You can evaluate only the Microsoft Access 97 through 2007 sample databases with this version of the Object Converter." & vbNewLine & vbNewLine & _
								  "The Object Converter cannot open Microsoft Access sample databases prior to Access 97 or databases that are newer than your currently installed version of Access.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
				' Every rejection path does the same four things: it quits Access, releases
				' pAccessApp, sets mblnAccessNotOpen and empties pstrPrevDbSelected. Emptying
				' pstrPrevDbSelected lets the same file be picked again without the "already open"
				' exit.
				.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
				'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
				pAccessApp = Nothing
				mblnAccessNotOpen = True
				pstrPrevDbSelected = ""
				'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				Cursor.Current = Cursors.Default
				Exit Sub
			End If
		
			Err.Clear()
		
			' Get Access Version
			strAccVersion = pAccessApp.CurrentDb.Properties("AccessVersion").Value
			'UPGRADE_WARNING: Couldn't resolve default property of object strAccVersion. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			If InStr(strAccVersion, ".") Then
				'UPGRADE_WARNING: Couldn't resolve default property of object strAccVersion. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				intAccVersion = CShort(Microsoft.VisualBasic.Left(strAccVersion, InStr(strAccVersion, ".") - 1))
			Else
				intAccVersion = CShort(strAccVersion)
			End If
		
			Select Case intAccVersion
				Case 1 To 6
					'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
					MsgBox("The current database is an earlier version of Microsoft Access." & vbNewLine & vbNewLine & "It is highly recommended that you first convert the database to your current version of Microsoft Access.", MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
					.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
					'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					pAccessApp = Nothing
					mblnAccessNotOpen = True
					pstrPrevDbSelected = ""
					'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
					Cursor.Current = Cursors.Default
					Exit Sub
				' Version 7 alone sets mblnAccess97, and versions 8 to 12 clear it. The flag keeps
				' its value from any earlier open until one of these two cases runs.
				Case 7
					strAccessVersion = "Access v" & strAccVersion
					mblnAccess97 = True
				Case 8 To 12
					strAccessVersion = "Access v" & strAccVersion
					mblnAccess97 = False
				Case Else
					'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
					MsgBox("The Object Converter can open Microsoft Access 97 through 2007 sample databases (.MDB or .ACCDB) files only." & vbNewLine & vbNewLine & "To convert your own Microsoft Access databases to Visual Basic .NET, visit the MireTro website at www.miretro.example to order the Object Converter program online.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
					.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
					'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					pAccessApp = Nothing
					mblnAccessNotOpen = True
					pstrPrevDbSelected = ""
					'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
					Cursor.Current = Cursors.Default
					Exit Sub
			End Select
		End With
		
		' Any nonzero error number counts as True here. Access is then shut down by the same steps
		' as the other rejection paths.
		If Err.Number Then
			'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			MsgBox("Unable to open selected Microsoft Access database. Close the Object Converter program and try opening the database again.", MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
			pAccessApp.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
			'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
			pAccessApp = Nothing
			mblnAccessNotOpen = True
			pstrPrevDbSelected = ""
			'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			Cursor.Current = Cursors.Default
			Exit Sub
		End If
		
		
        'Access is confirmed to be active
        If AccessActive() = True Then mblnAccessNotOpen = False

        'Clear the Err Object
		Err.Clear()
		
		'Set caption with name of database opened
		Me.Text = "Access to Visual Basic .NET Object Converter (Eval) - [" & pstrAccDbName & "] "
		
		'UPGRADE_WARNING: Couldn't resolve default property of object strAccessVersion. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
		If Len(strAccessVersion) Then
			'UPGRADE_WARNING: Couldn't resolve default property of object strAccessVersion. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			Me.Text = Me.Text & strAccessVersion
		Else
            'UPGRADE_WARNING: Couldn't resolve default property of object pAccessApp.CurrentDb.Properties(AccessVersion).Value. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
            'UPGRADE_WARNING: Couldn't resolve default property of object strAccessVersion. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			strAccessVersion = "Access " & pAccessApp.CurrentDb.Properties("AccessVersion").Value
			Me.Text = Me.Text & strAccessVersion
		End If
		
		' Copy current MDB name to Recent variable
		pstrPrevDbSelected = strPrevDb
		
		' Set Current DB LABEL to new DB
		lblCurDb.Text = strPrevDb
		' This keeps the text before the first occurrence of the file name. For example,
		' "C:\Samples\Orders.mdb" with the name "Orders.mdb" gives "C:\Samples\".
		txtCurDir.Text = Mid(strPrevDb, 1, InStr(strPrevDb, pstrAccDbName) - 1)
		mstrInitDir = strPrevDb
		
		
		'Get Object names in new db
		strDbPath = strPrevDb
		
		' Clear previously selected lists
		Me.lstQueries.Items.Clear()
		' All six lists are emptied first so entries from the previous database never mix with the
		' new one.
		Me.lstForms.Items.Clear()
		Me.lstMacros.Items.Clear()
		Me.lstModules.Items.Clear()
		Me.lstReports.Items.Clear()
		Me.lstObjects.Items.Clear()
		
		'SET dbDatabase object to Current open database
		mdbsCurr = pAccessApp.CurrentDb
		
		If Not Me.tabSelect.Enabled Then Me.tabSelect.Enabled = True
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
		Cursor.Current = Cursors.WaitCursor
		GetQueryNames()
		EnableQryButtons()
		
		' Get Forms associated with Database and put in list array
		GetFormNames()
		EnableFrmButtons()
		
		' Get names of Macros for blnAccess 97 and below
		GetMacroNames()
		EnableMacButtons()
		
		GetModuleNames()
		EnableModButtons()
		
		GetReportNames()
		EnableRptButtons()
		
		GetObjectNames()
		EnableObjButtons()
		
		' Set Path to db name
		mstrDbName = mdbsCurr.Name
		mstrDbPath = mstrDbName
		' Extract path from db name property
		mstrDbName = GetFileNameFromPath(mstrDbName)
		
		'UPGRADE_WARNING: Couldn't resolve default property of object strStartUpForm. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
		'UPGRADE_WARNING: Couldn't resolve default property of object dbsCurr.Properties. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
		strStartUpForm = mdbsCurr.Properties("StartUpForm").Value
		
		' With no startup form set, the entry at index 1 of mstrArrAcForms is shown instead. The
		' handler uses the same fallback when the property lookup raises its error.
		If Len(strStartUpForm) = 0 Then
			'UPGRADE_WARNING: Couldn't resolve default property of object strStartUpForm. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
			strStartUpForm = mstrArrAcForms(1)
		End If
		
        If Len(strStartUpForm) Then
            ' A "Form." prefix is removed, so "Form.Switchboard" becomes "Switchboard".
            strStartUpForm = IIf(Microsoft.VisualBasic.Left(strStartUpForm, 5) = "Form.", Mid(strStartUpForm, 6), strStartUpForm)
        End If
        'UPGRADE_WARNING: Couldn't resolve default property of object strStartUpForm. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
        cboFormNames.Text = strStartUpForm
		lblCurDb.Text = strDbPath
		txtCurDir.Text = Mid(strPrevDb, 1, InStr(strPrevDb, pstrAccDbName) - 1)
		'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
		Cursor.Current = Cursors.Default
        Exit Sub
LocalOpenErr: 
		Select Case Err.Number
			Case 13, 91
				' User hits Cancel button in FileOpen Dialog box
				Resume Next
			Case 429
				'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				Cursor.Current = Cursors.Default
				mblnAccessNotOpen = True
				Resume Next
			Case 2176, 2455, 2476
				Resume Next
			' This is the only handler case that leaves the method directly. Access is quit first
			' so no hidden instance is left running.
			Case 2467
				pAccessApp.Application.Quit(Access.AcQuitOption.acQuitSaveAll)
				'UPGRADE_NOTE: Object pAccessApp may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v80/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
				pAccessApp = Nothing
				
				' Notify user that the requested Stream
				' Doesn't exist.  End/Exit Procedure
				mblnAccessNotOpen = True
				'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				Cursor.Current = Cursors.Default
				Exit Sub
			Case 3270
                If blnFormByName = True Then cboFormNames.Text = mstrArrAcForms(1)
                Resume Next
			Case 7866
				'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				MsgBox("" & Err.Description & vbNewLine & vbNewLine & "The Object Converter cannot open Microsoft Access sample databases that are newer than the currently installed version of Access." & vbNewLine & vbNewLine & "The Object Converter cannot open Microsoft Access version 2.0 or earlier sample databases." & vbNewLine & vbNewLine & "The Object Converter can open Microsoft Access 97 through 2007 sample databases (.MDB) only." & vbNewLine & vbNewLine & "To convert your own Microsoft Access databases to Visual Basic .NET, visit the MireTro website at www.miretro.example to order the Object Converter program online.", MsgBoxStyle.Information, "Access to Visual Basic .NET Object Converter (Eval)")
				mblnAccessNotOpen = True
                Resume Next
            Case 7867
                Resume Next
            ' The message is posted to the window found by the class name "OMain" (18 is WM_QUIT,
            ' as noted). mblnAccessNotOpen is then set, and the open exits at the flag check.
            Case 7952, 2147023170, -2147023174 'Busy / Exchange or Send
                'UPGRADE_WARNING: Couldn't resolve default property of object strMSAOMainClass. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
                lngWinHandle = FindWindow("OMain", 0)    'Find window's handle
                lngRetPVal = PostMessage(lngWinHandle, 18, 0, 0)  'WM_QUIT Action
                If lngRetPVal Then
                End If
                mblnAccessNotOpen = True
				Resume Next
			Case -2147467259
				' Database window not visible
				'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				MsgBox("Error opening database. You don't have read permission for the objects in this database or the database is not a Microsoft Access 97 through 2007 sample version." & vbNewLine & vbNewLine & "The Object Converter can open Microsoft Access 97 through 2007 sample (.MDB or .ACCDB) databases only.", MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				mblnAccessNotOpen = True
				Resume Next
			Case Else
				'UPGRADE_WARNING: MsgBox has a new behavior. Click for more: 'ms-help://MS.VSCC.v80/dfcdl/helpfile/10097.htm'
				MsgBox("CmdOpen_Click() - Error #" & Err.Number & vbNewLine & Err.Description & vbNewLine & vbNewLine & "Please note this error and email support@miretro.example if you are unable to resolve the problem.", MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
				mblnAccessNotOpen = True
				Resume Next
		End Select
		
	End Sub
	
	
End Class
