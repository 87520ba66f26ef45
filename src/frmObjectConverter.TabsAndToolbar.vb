' Writes the text of a Visual Basic control project file and its project group file for converted
' forms, and runs the form's tab strip, toolbar and right-click help. CreateVbActiveXProject
' writes both files into mstrVbDestDir through file number 1, closing it between them, and empties
' mstrArrContForms at the end, so the list must be filled again before each call. The tab strip
' and folder box show help text through DispHelp on a right-click. Toolbar buttons open a web
' address, raise F1 help or exit. Toolbar menu items switch tabSelect pages, whose change handler
' updates the page counter and the Prev/Next buttons.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.Web
Imports System.Web.Mail
Imports System.Object
Imports System.String
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing.Color
Imports System.Windows.Forms

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	
	
    ''' <summary>
    ''' Joined straight after the Windows system directory on the reference line with no separator
    ''' added, so the directory string must carry its own trailing separator for the path to form.
    ''' </summary>
    Private Const VB_OLE As String = "stdole2.tlb#OLE Automation"
    Private Const VB_OLE_REF As String = "Reference=*\G{00020430-0000-0000-C000-000000000046}#2.0#0#"

    ''' <summary>
    ''' strProjName must contain a dot. Without one InStr gives 0, Left gets length -1 and raises
    ''' error 5, and the handler resumes past that assignment, leaving the project or group name
    ''' empty.
    ''' </summary>
    Public Sub CreateVbActiveXProject(ByRef strProjName As String)
        Dim i As Short
        Dim j As Short
        Dim strVbProjName As String
        Dim strModule As String
        Dim strGrpName As String
        Dim strForm As String
        Dim strSysDir As String

        strModule = vbNullString
        strForm = vbNullString
        strVbProjName = vbNullString
        strSysDir = vbNullString
        i = 0
        j = 0
        Err.Clear()
        On Error GoTo CreateVbActiveXProject_Err

        ' The project file is named "ctl" plus strProjName with its extension kept. File number 1
        ' is reused for the group file below, and the error handler closes it.
        FileOpen(1, mstrVbDestDir & "ctl" & strProjName, OpenMode.Output)
        PrintLine(1, "Type=Control")


        strSysDir = GetWindowsSysDir()

        PrintLine(1, VB_OLE_REF & strSysDir & VB_OLE)

        ' Index 0 is never read, and empty entries write no UserControl line. The entries sit at 1
        ' to UBound - 1 and after the loop i holds UBound + 1, so i = 3 only when there is exactly
        ' one form, whose name stays in strForm.
        For i = 1 To UBound(mstrArrContForms)
            If Len(mstrArrContForms(i)) Then
                strForm = mstrArrContForms(i)
                PrintLine(1, "UserControl=ctl" & strForm)
            End If
        Next i

        ' Example: with the single form "Orders.frm", strVbProjName becomes "Orders", so the file
        ' gets ExeName32 "Orders.ocx" and Name "prjctlOrders". Otherwise the part of strProjName
        ' before its first dot is used.
        If i = 3 Then
            strVbProjName = VB.Left(strForm, InStr(strForm, ".") - 1)
        Else
            strVbProjName = VB.Left(strProjName, InStr(strProjName, ".") - 1)
        End If

        PrintLine(1, "Startup=""(None)""")
        PrintLine(1, "Command32=""""")


        PrintLine(1, "ExeName32=""" & strVbProjName & ".ocx""")

        PrintLine(1, "Name=""prjctl" & strVbProjName & """")

        PrintLine(1, "HelpContextId=""0""")

        PrintLine(1, "CompatibleMode=""0""")
        PrintLine(1, "CompatibleEXE32=""" & strVbProjName & ".ocx""")

        PrintLine(1, "MajorVer=1")
        PrintLine(1, "MinorVer=0")
        PrintLine(1, "RevisionVer=0")
        PrintLine(1, "AutoIncrementVer=0")
        PrintLine(1, "ServerSupportFiles=0")
        PrintLine(1, "VersionCompanyName=""""")
        PrintLine(1, "CompilationType=0")
        PrintLine(1, "OptimizationType=0")
        PrintLine(1, "FavorPentiumPro(tm)=0")
        PrintLine(1, "CodeViewDebugInfo=0")
        PrintLine(1, "NoAliasing=0")
        PrintLine(1, "BoundsCheck=0")
        PrintLine(1, "OverflowCheck=0")
        PrintLine(1, "FlPointCheck=0")
        PrintLine(1, "FDIVCheck=0")
        PrintLine(1, "UnroundedFP=0")
        PrintLine(1, "StartMode=0")
        PrintLine(1, "Unattended=0")
        PrintLine(1, "Retained=0")
        PrintLine(1, "ThreadPerObject=0")
        PrintLine(1, "MaxNumberOfThreads=1")
        PrintLine(1, "ThreadingModel=1")
        ' Number 1 must be closed here because the group file is opened under the same number
        ' next. An open number raises error 55, whose handler closes it and retries.
        FileClose(1)

        ' Open VB project group file
        strGrpName = VB.Left(strProjName, InStr(strProjName, ".") - 1)
        strGrpName = strGrpName & ".vbg"
        If Len(Dir(mstrVbDestDir & strGrpName)) > 0 Then
            Kill(mstrVbDestDir & strGrpName)
        End If
        FileOpen(1, mstrVbDestDir & strGrpName, OpenMode.Output)
        PrintLine(1, "VBGROUP 5.0")
        PrintLine(1, "StartupProject=" & strProjName)

        ' With one form the group entry is built from the form name plus ".vbproj". Otherwise it
        ' is the same "ctl"-prefixed name the project file was written under.
        If i = 3 Then

            strForm = VB.Left(strForm, InStr(strForm, ".") - 1)

            PrintLine(1, "Project=ctl" & strForm & ".vbproj")

        Else

            PrintLine(1, "Project=ctl" & strProjName)

        End If
        FileClose(1)
        ' The form list is used up here, so a later call needs a freshly filled mstrArrContForms.
        mstrArrContForms = Nothing
        Exit Sub
CreateVbActiveXProject_Err:
        ' For errors 52, 54 and 62, file 1 is closed and the next statement runs. Every later
        ' PrintLine to number 1 then fails the same way and is skipped. For 55 (file already
        ' open), the file is closed and the failing statement is retried. For 5, 9, 53 and 2447,
        ' the next statement runs with no message. Any other error shows a message box, then the
        ' next statement runs.
        Select Case Err.Number
            Case 52, 54, 62
                FileClose(1)
                Resume Next
            Case 55
                FileClose(1)
                Resume
            Case 5, 9, 53, 2447
                Resume Next
        End Select

        MsgBox("CreateVbActiveXProject() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next

    End Sub


    ''' <summary>
    ''' Scans lblInfo from 0 to TOTAL_PAGES and takes the first visible label as the current page.
    ''' Example: with TOTAL_PAGES = 4 and lblInfo(2) visible, the labels read "2" and "4" and both
    ''' buttons are enabled. If no label is visible, nothing changes.
    ''' </summary>
    Private Sub tabSelect_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tabSelect.SelectedIndexChanged

        Dim i As Short
        Static iLastTabSelected As Short = tabSelect.SelectedIndex

        i = 0

        If tabSelect.SelectedIndex = 2 Then

        End If

        For i = 0 To TOTAL_PAGES
            If lblInfo(i).Visible = True Then
                lblCurrentPage.Text = i
                lblLastPage.Text = TOTAL_PAGES

                If i = 0 Then
                    cmdPrev.Enabled = False
                    cmdNext.Enabled = True
                ElseIf i = TOTAL_PAGES Then
                    cmdPrev.Enabled = True
                    cmdNext.Enabled = False
                Else
                    cmdPrev.Enabled = True
                    cmdNext.Enabled = True
                End If
                Exit For
            End If
        Next i

        iLastTabSelected = tabSelect.SelectedIndex


    End Sub

    Private Sub tabSelect_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tabSelect.MouseUp
        ' Integer division maps .NET flags to the older button and shift codes. Example:
        ' MouseButtons.Right (&H200000) gives 2, and Keys.Shift with Keys.Control (&H30000) gives
        ' 3.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = PixelsToTwipsY(eventArgs.Y)
        Dim strPgTitle As String
        Dim strPgText As String
        Dim intReturn As Short
        strPgTitle = ""
        strPgText = ""
        intReturn = 0


        If Button = MouseButtonConstants.RightButton Then
            ' Each page index picks its own help title and text. Any index past 5, such as 6 set
            ' by the "How To" menu, falls to the general text.
            Select Case Me.tabSelect.SelectedIndex
                Case 0
                    strPgTitle = "Query Selections"

                    strPgText = "Click to view all the Queries in the current database that can be converted to Visual Basic .NET Modules (.vb) files."
                Case 1
                    strPgTitle = "Form Selections"

                    strPgText = "Click to view all the Forms in the current database that can be converted to VB.NET Form (.vb) files."
                Case 2
                    strPgTitle = "Report Selections"

                    strPgText = "Click to view all the Reports in the current database that can be converted to Visual Basic Data Report Designer (.dsr) files."
                Case 3
                    strPgTitle = "Macro Selections"

                    strPgText = "Click to view all the Macros in the current database that can be converted to Visual Basic .NET Modules (.vb) files."
                Case 4
                    strPgTitle = "Module Selections"

                    strPgText = "Click to view all the Modules in the current database that can be converted to Visual Basic .NET Modules (.vb) files."
                Case 5
                    strPgTitle = "Form and Module Selections"

                    strPgText = "Click to view all the Forms and Modules in the current database that can be converted to create a VB.NET Project (.vbproj) file."

                Case Else
                    strPgTitle = "Tab Selections"

                    strPgText = "Click a tab page to view the Queries, Forms, Reports, Macros and or Modules in the current database that can be converted to Visual Basic .NET."

            End Select

            intReturn = DispHelp(strPgTitle, strPgText, 1)

        End If

    End Sub

    ''' <summary>
    ''' The sender is taken as the clicked ToolStripItem, relying on Option Strict Off for the
    ''' conversion. The action is chosen by the item's Name, and names not listed do nothing.
    ''' </summary>
    Private Sub Toolbar1_ButtonClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim Button As System.Windows.Forms.ToolStripItem = eventSender
        Dim intHelp As Short
        Dim strProcTitle As String = ""
        Dim strProcDesc As String = ""
        Dim strWebSite As String = ""


        intHelp = 0

        Dim oWebBrowse As New System.Windows.Forms.WebBrowser


        Dim strName As String


        strName = Button.Name

        ' Buttons 2, 3 and 4 all open the same address in the default browser.
        If strName = "_Toolbar1_Button2" Then

            Process.Start("http://www.vendor.example")

        ElseIf strName = "_Toolbar1_Button3" Then

            Process.Start("http://www.vendor.example")

        ElseIf strName = "_Toolbar1_Button4" Then

            Process.Start("http://www.vendor.example")

        ElseIf strName = "_Toolbar1_Button6" Then

            ' Focus goes to the form first so the queued F1 reaches it. SendKeys.Send does not
            ' wait for the key to be handled, so the keyword and navigator set next are already in
            ' place when the form gets F1.
            Me.Focus()

            System.Windows.Forms.SendKeys.Send(("{F1}"))

            With hlpVboc

                .SetHelpKeyword(Me, 90)
                .SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)

            End With

        ElseIf strName = "_Toolbar1_Button7" Then
            ' Exits the converter through ExitObjectConverter.
            ExitObjectConverter()
        End If
    End Sub

    ''' <summary>
    ''' Asks WinHelp to open "ochelp.chm" at its contents, with this form's handle as the owner
    ''' window. The returned value is kept in lngResult.
    ''' </summary>
    Public Sub DisplayOCHelp()

        Dim lngTask As Long
        Dim lngData2 As Long
        Dim lngResult As Long


        lngResult = 0
        lngTask = 0
        lngData2 = 0
        lngTask = HELP_CONTENTS
        lngData2 = 0
        lngResult = 0


        lngResult = WinHelp(CLng(Me.Handle), "ochelp.chm", lngTask, lngData2)

    End Sub

    ''' <summary>
    ''' The menu item's text is matched exactly, so a changed caption stops that item from working.
    ''' "Open Access DB" calls the open button's handler directly. The other entries set tab indices
    ''' 0 to 6, which raises SelectedIndexChanged when the index actually changes.
    ''' </summary>
    Private Sub Toolbar1_ButtonMenuClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        Dim ButtonMenu As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripMenuItem)

        Dim MenuText As String

        MenuText = ButtonMenu.Text

        If MenuText = "Open Access DB" Then
            cmdOpen_Click(cmdOpen, New System.EventArgs())
        ElseIf MenuText = "Queries" Then
            Me.tabSelect.SelectedIndex = 0
        ElseIf MenuText = "Forms" Then
            Me.tabSelect.SelectedIndex = 1
        ElseIf MenuText = "Reports" Then
            Me.tabSelect.SelectedIndex = 2
        ElseIf MenuText = "Macros" Then
            Me.tabSelect.SelectedIndex = 3
        ElseIf MenuText = "Modules" Then
            Me.tabSelect.SelectedIndex = 4
        ElseIf MenuText = "VB Project" Then
            Me.tabSelect.SelectedIndex = 5
        ElseIf MenuText = "How To" Then
            Me.tabSelect.SelectedIndex = 6
        End If

    End Sub


    Private Sub Toolbar1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = PixelsToTwipsY(eventArgs.Y)


        Dim lngReturn As Short
        lngReturn = 0

        If Button = MouseButtonConstants.RightButton Then

        End If

    End Sub

    ''' <summary>
    ''' A right-click on the folder box shows help for the save folder. Other buttons do nothing
    ''' here.
    ''' </summary>
    Private Sub TxtCurDir_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtCurDir.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = PixelsToTwipsY(eventArgs.Y)
        Dim strPgTitle As String
        Dim strPgText As String
        Dim lngReturn As Short
        strPgTitle = ""
        strPgText = ""
        lngReturn = 0

        If Button = MouseButtonConstants.RightButton Then
            strPgTitle = "Save in Folder"

            strPgText = "Type a path and folder name or use the default folder displayed for saving your selections."

            lngReturn = DispHelp(strPgTitle, strPgText, 1)

        End If
    End Sub

End Class
