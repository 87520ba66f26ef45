' Builds the Visual Basic source text for converted Access objects and drives the converter form's
' own events. The form also previews and prints Access reports through the shared pAccessApp
' instance. Each Access control type maps to one System.Windows.Forms class, which is written
' either as a field declaration or as an instantiation line, or returned as a string.
' SetupFormNames and SetupQueryNames delete any old output file and open file number 1, so that
' file must be closed before either is called again. The control-type writers print to file number
' 3, which must already be open when they run.
Imports Microsoft.Office.Interop
Imports Scripting
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form


    Public Sub PreviewReport(ByVal strReport As String)
        Dim intCallHelp As Short
        Dim errNum As Integer

        intCallHelp = 0
        errNum = 0
		
		Err.Clear()
		On Error GoTo L1
		             
        ' Access is made visible first so the report window and its command bars can show. The
        ' report is selected in the database window and the application is maximized before the
        ' report opens in preview.
        With pAccessApp
            If Not .Visible = True Then .Visible = True
            .DoCmd.SelectObject(Access.AcObjectType.acReport, strReport, True)
            .RunCommand(Access.AcCommand.acCmdAppMaximize)
            .DoCmd.OpenReport(strReport, Access.AcView.acViewPreview)
            .DoCmd.Maximize()

            ' The main menu bar is disabled so that only the print preview bar and its popup stay
            ' usable while the report is shown.
            .CommandBars.Item("Menu Bar").Enabled = False
            .CommandBars.Item("Print Preview").Enabled = True
            .CommandBars.Item("Print Preview Popup").Enabled = True
           
        End With
        ' Focus comes back to this form after the report opens in Access.
        Me.Focus()
        Exit Sub

L0 : 
		' Both the normal exit and the error path end here, and Resume L0 clears the pending error
		' before the method returns.
		On Error Resume Next
		Exit Sub

L1: 
		errNum = Err.Number
		Select Case errNum
			' The code's own message treats error 2486 as Access having been closed. It disables
			' tabSelect so the user cannot start more work against that closed instance.
			Case 2486
                MsgBox("Preview Report: Microsoft Access is no longer open. Close and then re-open the Object Converter and try again.", MsgBoxStyle.Critical, "Print Preview")
                Me.tabSelect.Enabled = False
            Case Else
                MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.MsgBoxSetForeground, "Preview Report")
        End Select
        Resume L0
    End Sub

    Public Sub PrintReport(ByVal strReport As String)
		On Error GoTo L1
		' Opening a report with acViewNormal sends it straight to the printer without a preview.
		' Success falls through into L0 and exits.
		pAccessApp.DoCmd.SelectObject(Access.AcObjectType.acReport, strReport, True)
		pAccessApp.DoCmd.OpenReport(strReport, Access.AcView.acViewNormal)

L0:
        On Error Resume Next
        Exit Sub

L1:
        MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.MsgBoxSetForeground, "Print Report")
        Resume L0
    End Sub      

    Private Sub mtabStrip_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        ' Check which tab was selected and then make the appropriate selections
        Dim cntl As System.Windows.Forms.Control
        Dim strPageName As String = ""
        Dim intNumTabs, intIndex, intIndex2 As Short
        intNumTabs = 0
        intIndex = 0
        intIndex2 = 0

        ' mtabStrip tabs are 1-based, while the digit prefix in mstrArrPageCtlName counts from 0,
        ' so tab n matches prefix n-1.
        intNumTabs = Me.mtabStrip.Tabs.Count

        For intIndex = 1 To intNumTabs
            If Me.mtabStrip.Tabs(intIndex).Selected Then
                For Each cntl In My.Forms.Form1.Controls
                    With cntl
                        For intIndex2 = 0 To UBound(mstrArrPageCtlName) - 1
                            ' Trim off the number and spaces
                            strPageName = Mid$(mstrArrPageCtlName(intIndex2), 2)
                            strPageName = Replace(strPageName, " ", "_")

                            If strPageName = .Name Then
                                ' An entry whose first character is not a digit leaves its
                                ' control's visibility unchanged, but it still ends the search for
                                ' that control.
                                If IsNumeric(Strings.Left(mstrArrPageCtlName(intIndex2), 1)) Then
                                    If CDbl(Strings.Left(mstrArrPageCtlName(intIndex2), 1)) = intIndex - 1 Then
                                        My.Forms.Form1.Controls(strPageName).Visible = True
                                    Else
                                        My.Forms.Form1.Controls(strPageName).Visible = False
                                    End If
                                End If
                                ' Only the first entry whose name matches the control is used.
                                Exit For
                            End If
                        Next intIndex2
                    End With
                Next cntl
            End If
        Next intIndex     
    End Sub

	''' <summary>
	''' Writes the line that creates the control, as "Me.name = New class", using the same
	''' Access-to-Windows Forms mapping as GetControlType. It writes to file number 3.
	''' intControlType is not changed even though it is passed ByRef.
	''' </summary>
	Public Sub GetControlTypeInSubForm(ByRef intControlType As Short)
		Dim varVbCntlClass As Object
		varVbCntlClass = Nothing
		
		Select Case intControlType
			Case Access.AcControlType.acLabel
				' Rectangles, lines, page breaks and pages have no direct counterpart and become
				' Labels. Option groups and subforms become GroupBoxes, and images and object
				' frames become PictureBoxes.
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Label")
			Case Access.AcControlType.acRectangle
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Label")
			Case Access.AcControlType.acLine
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Label")
			Case Access.AcControlType.acImage
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.PictureBox")
			Case Access.AcControlType.acCommandButton
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Button")
			Case Access.AcControlType.acOptionButton
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.RadioButton")
			Case Access.AcControlType.acCheckBox
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.CheckBox")
			Case Access.AcControlType.acOptionGroup
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.GroupBox")
			Case Access.AcControlType.acBoundObjectFrame
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.PictureBox")
			Case Access.AcControlType.acTextBox
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.TextBox")
			Case Access.AcControlType.acListBox
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.ListBox")
			Case Access.AcControlType.acComboBox
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.ComboBox")
			Case Access.AcControlType.acSubform
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.GroupBox")
			Case Access.AcControlType.acObjectFrame
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.PictureBox")
			Case Access.AcControlType.acPageBreak
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Label")
			Case Access.AcControlType.acPage
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Label")

			Case Access.AcControlType.acCustomControl
				' For an ActiveX control, the class of the control named mstrControlName on
				' mfrmCurr is read. No line is written for this case, and any type not listed
				' writes nothing either.
				varVbCntlClass = mfrmCurr.Controls(mstrControlName).[Class]

			Case Access.AcControlType.acToggleButton
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.Button")
			Case Access.AcControlType.acTabCtl
				PrintLine(3, "    Me." & Me.mstrObjName & " = New System.Windows.Forms.TabControl")
		End Select
	End Sub
    ''' <summary>
    ''' Writes the "Friend WithEvents name As New class" field declaration for the control in
    ''' mstrObjName to file number 3. The leading spaces and tab differ from case to case, so the
    ''' indentation in the output varies by control type.
    ''' </summary>
    Public Sub GetControlTypeWithEvents(ByRef intControlType As Short)
        Dim varVbCntlClass As Object
        varVbCntlClass = Nothing

        Select Case intControlType
            Case Access.AcControlType.acLabel
                PrintLine(3, "   Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Label")
            Case Access.AcControlType.acRectangle
                PrintLine(3, vbTab & "  Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Label")
            Case Access.AcControlType.acLine
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Label")
            Case Access.AcControlType.acImage
                PrintLine(3, vbTab & "  Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.PictureBox")
            Case Access.AcControlType.acCommandButton
                PrintLine(3, vbTab & "  Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Button")
            Case Access.AcControlType.acOptionButton
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.RadioButton")
            Case Access.AcControlType.acCheckBox
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.CheckBox")
            Case Access.AcControlType.acOptionGroup
                PrintLine(3, vbTab & "Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.GroupBox")
            Case Access.AcControlType.acBoundObjectFrame
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.PictureBox")
            Case Access.AcControlType.acTextBox
                PrintLine(3, vbTab & "Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.TextBox")
            Case Access.AcControlType.acListBox
                PrintLine(3, "   Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.ListBox")
            Case Access.AcControlType.acComboBox
                PrintLine(3, vbTab & "  Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.ComboBox")
            Case Access.AcControlType.acSubform
                PrintLine(3, vbTab & "Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.GroupBox")
            Case Access.AcControlType.acObjectFrame
                PrintLine(3, vbTab & "Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.PictureBox")
            Case Access.AcControlType.acPageBreak
                PrintLine(3, vbTab & "  Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Label")
            Case Access.AcControlType.acPage
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Label")
            Case Access.AcControlType.acCustomControl
                varVbCntlClass = mfrmCurr.Controls(mstrControlName).[Class]

            Case Access.AcControlType.acToggleButton
                PrintLine(3, vbTab & " Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.Button")
            Case Access.AcControlType.acTabCtl
                PrintLine(3, vbTab & "Friend WithEvents " & Me.mstrObjName & " As New System.Windows.Forms.TabControl")
        End Select
    End Sub


	''' <summary>
	''' Returns the fully qualified Windows Forms class name for an Access control type. Example:
	''' acToggleButton returns "System.Windows.Forms.Button". A type not listed returns an empty
	''' string.
	''' </summary>
	Public Function GetControlType(ByRef intControlType As Short) As String
		Dim varVbCntlClass As Object
		varVbCntlClass = Nothing
		Dim pstrSupportCls As String = ""

		Select Case intControlType
			Case Access.AcControlType.acLabel
				pstrSupportCls = "System.Windows.Forms.Label"
			Case Access.AcControlType.acRectangle
				pstrSupportCls = "System.Windows.Forms.Label"
			Case Access.AcControlType.acLine
				pstrSupportCls = "System.Windows.Forms.Label"
			Case Access.AcControlType.acImage
				pstrSupportCls = "System.Windows.Forms.PictureBox"
			Case Access.AcControlType.acCommandButton
				pstrSupportCls = "System.Windows.Forms.Button"
			Case Access.AcControlType.acOptionButton
				pstrSupportCls = "System.Windows.Forms.RadioButton"
			Case Access.AcControlType.acCheckBox
				pstrSupportCls = "System.Windows.Forms.CheckBox"
			Case Access.AcControlType.acOptionGroup
				pstrSupportCls = "System.Windows.Forms.GroupBox"
			Case Access.AcControlType.acBoundObjectFrame
				pstrSupportCls = "System.Windows.Forms.PictureBox"
			Case Access.AcControlType.acTextBox
				pstrSupportCls = "System.Windows.Forms.TextBox"
			Case Access.AcControlType.acListBox
				pstrSupportCls = "System.Windows.Forms.ListBox"
			Case Access.AcControlType.acComboBox
				pstrSupportCls = "System.Windows.Forms.ComboBox"
			Case Access.AcControlType.acSubform
				pstrSupportCls = "System.Windows.Forms.GroupBox"
			Case Access.AcControlType.acObjectFrame
				pstrSupportCls = "System.Windows.Forms.PictureBox"
			Case Access.AcControlType.acPageBreak
				pstrSupportCls = "System.Windows.Forms.Label"
			Case Access.AcControlType.acPage
				pstrSupportCls = "System.Windows.Forms.Label"

			Case Access.AcControlType.acCustomControl
				varVbCntlClass = mfrmCurr.Controls(mstrControlName).[Class]
				' A custom control returns whatever its Access Class property holds, converted to
				' a string, rather than a Windows Forms class name.
				pstrSupportCls = varVbCntlClass

			Case Access.AcControlType.acToggleButton
				pstrSupportCls = "System.Windows.Forms.Button"
			Case Access.AcControlType.acTabCtl
				pstrSupportCls = "System.Windows.Forms.TabControl"
		End Select
		GetControlType = pstrSupportCls
	End Function
	Private Sub DisplayRegistrationInfo()
	End Sub

	Private Sub DisplaySupportInfo()
	End Sub

	Private Sub CmdOpen_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdOpen.MouseUp
		' Integer division maps MouseButtons flags onto VB6 button numbers. Right is &H200000, and
		' &H200000 \ &H100000 = 2, which equals RightButton. Left is &H100000, which gives 1.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strHelpText As String
		Dim strHeading As String
		Dim intCall As Short

		strHeading = ""
		strHelpText = ""
		intCall = 0

		If Button = VB6.MouseButtonConstants.RightButton Then
			' A right-click simulates F1 and points the help provider at topic 400 for cmdOpen.
			SendKeys.Send("{F1}")
			hlpVboc.SetHelpKeyword(cmdOpen, 400)
			hlpVboc.SetHelpNavigator(cmdOpen, HelpNavigator.TopicId)
		End If 'button
	End Sub


	Private Sub Form_Initialize_Renamed()
		' The text box is seeded with the process's current directory, which GetOutputDir later
		' uses as the default output folder.
		Me.txtCurDir.Text = CurDir()
	End Sub
	Private Sub frmObjectConverter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo L0

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' The application folder is stored with a trailing backslash so file names can be appended
		' directly.
		mstrInitDir = My.Application.Info.DirectoryPath & "\"
		Me.txtCurDir.Text = CurDir()

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

L0:
		' Error 9 is ignored silently, and any other error is reported. In either case the wait
		' cursor set above is not reset here.
		If Err.Number <> 9 Then
			MsgBox("Form_Load() - " & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "PTS")
		End If
	End Sub
	Private Sub frmObjectConverter_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
		With fraWin
			' Widths are compared in twips against FRAME_WIDTH. A frame narrower than that is
			' stretched to run from its left edge to the client area's right edge. Otherwise the
			' layout is handed to modResize.ResizeForm.
			If VB6.PixelsToTwipsX(.Width) < FRAME_WIDTH Then
				.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - VB6.PixelsToTwipsX(.Left))
			Else
				modResize.ResizeForm((Me), tabSelect)
			End If
		End With
	End Sub

	Private Sub frmObjectConverter_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim blnRegError As Boolean = False
		' Resume Next lets each shutdown step run even if Access has already gone away.
		On Error Resume Next

		' Access is shut down only when the flag says it was opened. The current database is
		' closed and Access quits with every change saved.
		If Not mblnAccessNotOpen Then
			frmObjectConverterStartup.Close()

			With pAccessApp
				.CloseCurrentDatabase()
				.Quit(Access.AcQuitOption.acQuitSaveAll)
			End With
		End If

		pAccessApp = Nothing
		' End stops the whole process, so nothing runs after this handler.
		Dispose()
		End
	End Sub


	Private Sub lblSelectVBStartupForm_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSelectVBStartupForm.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		Dim strHelpText As String
		Dim strHeading As String
		Dim intCall As Short

		strHeading = ""
		strHelpText = ""
		intCall = 0

		' Only a right-click shows context help, through DispHelp.
		If Button = VB6.MouseButtonConstants.RightButton Then
			strHeading = "Select VB StartUp Form"
			strHelpText = "Select the Access Form to use as the default Visual Basic StartUp Form or use the displayed Form name."
			intCall = DispHelp(strHeading, strHelpText, 1) 'DispHelp
		End If 'button
	End Sub

	Private Sub lstForms_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstForms.DoubleClick
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' Conversion runs under a wait cursor, and the cursor is restored after ConvertForms
		' returns.
		ConvertForms(False)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns True only when txtCurDir names an existing folder or one the user agrees to create.
    ''' In that case mstrVbDestDir holds the folder with a trailing backslash. Every other path
    ''' returns the default False.
    ''' </summary>
    Public Function GetOutputDir() As Boolean
        Dim strMsg As String = ""
        Dim intResponse As Short
        intResponse = 0

        Err.Clear()
        On Error GoTo L0

        strMsg = "Please specify an output directory for converted Forms."
        'Validate the user's entries or give message
        'The directory may or may not exist and may
        'not be on the current device.

        If Not Len(Me.txtCurDir.Text) = 0 Then
            mstrVbDestDir = Me.txtCurDir.Text

            ' GetAttr raises an error on a missing path, and the handler below resumes from it.
            If (GetAttr(mstrVbDestDir) And vbDirectory) <> vbDirectory Then
                If MsgBox("Directory " & mstrVbDestDir & " does not exist.  Do you want to create it?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then
                    MkDir(mstrVbDestDir)
                    GetOutputDir = True
                Else
                    MsgBox(strMsg, (MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.OKOnly), "Access to Visual Basic .NET Object Converter (Eval)")
                    ' Refusing to create the folder returns False and puts focus back in the
                    ' directory box.
                    Me.txtCurDir.Focus()
                    Exit Function
                End If
            End If

            'Add trailing backslash if not supplied
            mstrVbDestDir = IIf(Strings.Right(mstrVbDestDir, 1) = "\", mstrVbDestDir, mstrVbDestDir & "\")

            GetOutputDir = True

        Else
            MsgBox(strMsg, (MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information + MsgBoxStyle.OKOnly), "Access to Visual Basic .NET Object Converter (Eval)")
            ' An empty entry is replaced by the current directory, and the method returns False.
            Me.txtCurDir.Text = CurDir()
            Exit Function
        End If
        Exit Function

L0:
        Select Case Err.Number
            Case 5, 53 ' Invalid procedure call or argument, file not found.
                Resume Next
            Case 71 ' Disk not ready.
                If MsgBox("Disk drive not ready.  Retry?", (MsgBoxStyle.ApplicationModal + MsgBoxStyle.Question + MsgBoxStyle.YesNo), "Access to Visual Basic .NET Object Converter (Eval)") = MsgBoxResult.Yes Then
                    ' Resume retries the statement that failed for as long as the user answers
                    ' Yes.
                    Resume
                End If
                Me.txtCurDir.Focus()
                Exit Function

            Case Else
                MsgBox("GetOutputDir() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End Select
        Exit Function
    End Function


    ''' <summary>
    ''' Prepares the names and output file for converting one query. It resets the data-control
    ''' counters and stores the trimmed Access name in mstrAcQryName. The converted name plus ".vb"
    ''' goes into mstrVbBasName and pstrCnvQry.
    ''' </summary>
    Public Sub SetupQueryNames(ByRef strQryName As Object)
        Dim strOutFile As String = ""
        Dim strWorkName As String = ""
        Dim intIndex As Short
        intIndex = 0

        Err.Clear()
        On Error GoTo L0

        mlngNumDataCtls = 0
        mintNumAdoCtls = 0
        mstrAcQryName = Trim(strQryName)

        strWorkName = mstrAcQryName
        mstrConvName = ChkObjName(strWorkName)

        ' Taking Left over the full length keeps the whole converted name, so "Orders" gives
        ' "Orders.vb".
        mstrVbBasName = Trim(Strings.Left(mstrConvName, Len(mstrConvName))) & ".vb"
        strOutFile = mstrVbDestDir & mstrVbBasName

        'Delete output file first if it already exists.
        If Len(Dir(strOutFile, vbNormal)) > 0 Then
            ' Any existing per-query file is deleted so the conversion starts from nothing.
            Kill(strOutFile)
        End If

        pstrCnvQry = mstrVbBasName
		
		If mblnAllQrys Then
            ' The extension of the database name is dropped and the rest made a valid name. For
            ' example, "Sales.mdb" gives "SalesQueries.vb" and "Sales 2007.accdb" gives
            ' "Sales_2007Queries.vb".
            mstrQryBasName = ChkObjName(Strings.Left(mstrDbName, InStrRev(mstrDbName, ".") - 1)) & "Queries.vb"
            strOutFile = mstrVbDestDir & mstrQryBasName
            ' In all-queries mode one combined file is opened as file number 1 in Output mode,
            ' which truncates it. That file number stays open for the caller to write to and
            ' close.
            FileOpen(1, strOutFile, OpenMode.Output)  'open destination file
        End If

        Exit Sub

' Error 55 (file already open) closes file number 1 and retries the same statement. Every other
' error shows a message and then continues after the failing line.
L0:
        If Err.Number <> 55 Then
            MsgBox("SetupQueryNames() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Else
            FileClose(1)
            Resume
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' Prepares names and the output file for converting one Access form. It resets the
    ''' data-control counters, stores the trimmed Access name, and derives mstrVbFrmName and
    ''' pstrCnvFrm as the converted name plus ".vb".
    ''' </summary>
    Public Sub SetupFormNames(ByRef strObjName As String)
        Dim strOutFile As String = ""
        Dim intIndex As Short
        intIndex = 0

        Err.Clear()
        On Error GoTo L0

        mlngNumDataCtls = 0
        mintNumAdoCtls = 0
        mstrAcObjName = Trim(strObjName)

        mstrConvName = mstrAcObjName
        mstrConvName = ChkObjName(mstrConvName)

        mstrVbFrmName = Trim(Strings.Left(mstrConvName, Len(mstrConvName)) & ".vb")
        strOutFile = mstrVbDestDir & mstrVbFrmName

        'Delete output file first if it already exists.
        If Len(Dir(strOutFile, vbNormal)) > 0 Then
            ' The file is deleted first, so the Append open below starts an empty file rather than
            ' adding to an old one.
            Kill(strOutFile)
        End If

        pstrCnvFrm = mstrVbFrmName
        strOutFile = mstrVbDestDir & pstrCnvFrm

        ' The form's output file is left open as file number 1 for the caller to write to and
        ' close.
        FileOpen(1, strOutFile, OpenMode.Append)

        Exit Sub

' Error 55 (file already open) closes file number 1 and retries the same statement. Every other
' error shows a message and then continues after the failing line.
L0:
        If Err.Number <> 55 Then
            MsgBox("SetupFormNames() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Else
            FileClose(1)
            Resume
        End If
        Resume Next
    End Sub

End Class
