' Fills the object list with form and module names and writes Controls.Add lines to output file
' number 3. Those lines nest controls under group boxes and Access option groups. The option-group
' routines walk the Controls collection of mfrmCurr or of a passed control, and they share
' module-level state: mctlFrameObj and mstrObjName are overwritten for each control visited,
' mstrOptGroupName names the container being written, and mblnInFrameCtl marks that a frame's
' children are being processed. The button handlers start conversions, choose the output folder,
' and on a right-button MouseUp either point the help provider at a topic ID or fill the ArrLbls
' help text. The option-group routines ignore errors with Resume Next, while the listing and
' browse routines show a message box and then continue.
Imports VB = Microsoft.VisualBasic
Imports Access = Microsoft.Office.Interop.Access
Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds each form name to lstObjects with image index 1 and each module name with image index
    ''' 4, then shows a count in lblObjectTime. Any error shows a message box and execution resumes
    ''' at the following statement, so one failed Add does not stop the rest.
    ''' </summary>
    Public Sub GetObjectNames()
        Dim intFormsMods As Short
        Dim i As Short
        Dim iCount As Short
        Dim nd As Object

        nd = Nothing
        i = 0
        intFormsMods = 0
        iCount = 0

        On Error GoTo GetObjectNames_Err

        ' Index 0 is never read, and an empty name ends the loop early, so blank slots after it
        ' are never added.
        For i = 1 To UBound(mstrArrAcForms)
            If Len(mstrArrAcForms(i)) = 0 Then Exit For
            nd = lstObjects.Items.Add(mstrArrAcForms(i), 1)
        Next i

        For i = 1 To UBound(mstrArrAcMods)
            If Len(mstrArrAcMods(i)) = 0 Then Exit For
            nd = lstObjects.Items.Add(mstrArrAcMods(i), 4)
        Next i

        ' The total comes from the array bounds, not from the items actually added, with one
        ' subtracted from each bound. With UBound 5 for forms and 3 for modules the label shows 4
        ' + 2 = 6, even if some slots were empty.
        intFormsMods = UBound(mstrArrAcForms) - 1 + UBound(mstrArrAcMods) - 1
        ' Str adds a leading space for a non-negative number, which supplies the space after the
        ' colon, as in "Total Forms and Modules: 6".
        lblObjectTime.Text = "Total Forms and Modules:" & Str(intFormsMods)
        lblObjectTime.Visible = True

        Exit Sub

GetObjectNames_Err:
        MsgBox("GetObjectNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the Controls.Add statements for a form that holds an Access option group, in four
    ''' passes over mfrmCurr.Controls: the option group itself, controls outside it, controls inside
    ''' it, then the properties of the controls outside it. The first pass must run first because it
    ''' sets strParentName, which every later pass compares with each control's parent. Errors are
    ''' swallowed by Resume Next, so a control that fails at some statement is passed over at that
    ''' statement only.
    ''' </summary>
    Public Sub CreateOptionGroupProps()
        Dim i As Short
        Dim J As Short
        Dim xx As Short
        Dim intFrmCtlCnt As Short
        Dim intParCtlCnt As Short
        Dim strCtlProps As String
        Dim strParentName As String

        strCtlProps = ""
        strParentName = ""

        intFrmCtlCnt = 0
        J = 0
        i = 0
        intParCtlCnt = 0
        xx = 0

        On Error GoTo CreateOptionGroupProps_Err

        ' Statements written by the second pass place controls in GroupBox1 under this name.
        mstrOptGroupName = "GroupBox1"
'----------------------------------------------------------------------------------------------------
'----- get and print the first Option Groups printed --------------------------
' ------- Printing Opt Groups -------------------
        With mfrmCurr
            intFrmCtlCnt = .Controls.Count
            For J = 0 To intFrmCtlCnt - 1
                mctlFrameObj = .Controls(J)
                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)
                    If mstrObjName = "CompanyNameFilters" And System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                    ' Matches on the runtime COM type name. When a form has several option groups,
                    ' strParentName keeps the last one found, so the later passes treat only that
                    ' group's children as inside it.
                    If .GetType.Name = "OptionGroupClass" Then
                        strParentName = mstrObjName
                        PrintLine(3, "    Me.GroupBox1.Controls.Add(Me." & mstrObjName & ")")
                        ' The group's own properties are written right after its Add line.
                        PrintOptionGroupProps(mctlFrameObj)
                    End If
                End With
            Next J
        End With

'----------------------------------------------------------------------------------------------------
'----------------------------------------------------------------------------------------------------
        With mfrmCurr
            intFrmCtlCnt = .Controls.Count
            For J = 0 To intFrmCtlCnt - 1
                mctlFrameObj = .Controls(J)

                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)

                    ' Each control whose parent is not the recorded option group gets an Add line
                    ' to GroupBox1.
                    If .Parent.Name <> strParentName Then
                        PrintLine(3, "    Me.GroupBox1.Controls.Add(Me." & mstrObjName & ")")
                    End If

                End With

            Next J
        End With
'----------------------------------------------------------------------------------------------------
'----------------------------------------------------------------------------------------------------
        With mfrmCurr
            intFrmCtlCnt = .Controls.Count
            For J = 0 To intFrmCtlCnt - 1
                mctlFrameObj = .Controls(J)

                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)

                    ' Children of the option group are added to the group itself. For example,
                    ' with strParentName Frame1 and a child Option1 this writes
                    ' "Me.Frame1.Controls.Add(Me.Option1)".
                    If .Parent.Name = strParentName Then
                        PrintLine(3, "    Me." & strParentName & ".Controls.Add(Me." & mstrObjName & ")")
                    End If

                End With
            Next J
        End With
'----------------------------------------------------------------------------------------------------
'------------------------------------------------------------------------------

' ----- this code prints the rest of the objects again ------------------------
'------------------------------------------------------------------------------
        With mfrmCurr
            intFrmCtlCnt = .Controls.Count
            For J = 0 To intFrmCtlCnt - 1
                mctlFrameObj = .Controls(J)

                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)

                    ' Only controls outside the option group get a GetControlProps call in this
                    ' routine.
                    If .Parent.Name <> strParentName Then
                        GetControlProps(mctlFrameObj)
                    End If
                End With
            Next J
        End With

        Exit Sub

CreateOptionGroupProps_Err:
        Resume Next
    End Sub


    ''' <summary>
    ''' Writes the statements for the one frame or option group passed in mctlCurr: its own
    ''' properties, an Add line for each child into that container, and then the properties of each
    ''' child whose parent or grandparent is an option group. The container name is taken from
    ''' mstrObjName, so the caller must set mstrObjName to this control's checked name before
    ''' calling. A container with no children sets mblnFrameCtl to False and returns after writing
    ''' only its own properties.
    ''' </summary>
    Public Sub GetOptionGroupProps(ByRef mctlCurr As Object)
        Dim i As Short
        Dim xx As Short
        Dim intFrmCtlCnt As Short
        Dim intParCtlCnt As Short


        intParCtlCnt = 0
        xx = 0
        intFrmCtlCnt = 0
        i = 0

        On Error GoTo GetOptionGroupProps_Err

        ' This name prefixes every Add line written by the first child loop below.
        mstrOptGroupName = mstrObjName
' ---- if you are here then you know there is at least one option button on 
'   the current form
        PrintOptionGroupProps(mctlCurr)

' ------------------------- Get Controls in the Frame -------------------
' ---- this code gets the controls form the parent control ---- if we are here
' ---- there is a parent control. ----------------------
' ---- if the value returned is not 0 then you are to write out option buttons
'  in an option button group ----
' -------------------------- This is the code the prints Option buttons that
    '                           ARE GROUPED by a Frame Control ---------
    '------------------------------------------------------------------------
        With mctlCurr
            intParCtlCnt = .Controls.Count
            If intParCtlCnt > 0 Then
                ' Stays True for the duration of both child loops and is cleared again at the end
                ' of the routine.
                mblnInFrameCtl = True
                For i = 0 To intParCtlCnt - 1
                mctlFrameObj = .Controls(i)
                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)
                    ' With mstrOptGroupName "Frame1" and a child "Option1" this writes "
                    ' Me.Frame1.Controls.Add(Me.Option1)".
                    PrintLine(3, "    Me." & mstrOptGroupName & ".Controls.Add(Me." & mstrObjName & ")")
                End With
            Next i
            Else
            mblnFrameCtl = False
            Exit Sub
          End If
        End With

' ------------------------------------------------------------------------------------
' ------------------------- This is the code the prints Option buttons that
    '                           ARE GROUPED by a Option Group Control ---------
    '------------------------------------------------------------------------
        With mctlCurr
            intParCtlCnt = .Controls.Count
            ' The shared spacing string is set to three spaces before any child properties are
            ' written.
            mstrNumSpcs = Space(3)
            If intParCtlCnt > 0 Then
                mblnInFrameCtl = True
                For i = 0 To intParCtlCnt - 1         'Starts looping through the controls ON THE TEMP FORM CONTROL
                    Dim intParentType As Short
                    Dim intGrParType As Short
                    intParentType = 0
                    intGrParType = 0
                mctlFrameObj = .Controls(i)
                With mctlFrameObj
                    mstrObjName = ChkObjName(.Name)
                ' The parent here is mctlCurr itself, so the first test passes when the container
                ' is an option group. The grandparent test also accepts children of a container
                ' that itself sits directly in an option group.
                intParentType = .Parent.ControlType
                intGrParType = .Parent.Parent.ControlType
                If intParentType = Access.AcControlType.acOptionGroup Or _
                    intGrParType = Access.AcControlType.acOptionGroup Then
                    GetControlProps(mctlFrameObj)
                End If
            End With
        Next i
        Else
            mblnFrameCtl = False
            mstrNumSpcs = Space(3)
            Exit Sub
        End If
    End With

        ' Clears the frame flag so later controls are not treated as frame children.
        mblnInFrameCtl = False
        mctlFrameObj = Nothing
        mctlFrameObj.Dispose()


        Exit Sub

GetOptionGroupProps_Err:
        Resume Next
    End Sub

    Private Sub CmdAllForms_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllForms.Click
        ' The All buttons pass True to their convert routine, while cmdConvertFrm passes False to
        ' the same ConvertForms.
        ConvertForms(True)
    End Sub


    Private Sub CmdAllForms_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllForms.MouseUp
        ' Converts .NET values to VB6 ones. MouseButtons.Right is &H200000, so dividing by
        ' &H100000 gives 2, the VB6 right-button value; Left gives 1 and Middle gives 4. For
        ' Shift, Keys.Shift (&H10000) gives 1, Control gives 2 and Alt gives 4, matching the VB6
        ' shift flags.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        ' Converts the pointer position from pixels to twips, the VB6 coordinate unit.
        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            ' SendKeys.Send queues the F1 keystroke without waiting for it to be processed. The
            ' help keyword and navigator set just below are therefore in place before the
            ' keystroke is handled.
            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' With HelpNavigator.TopicId the keyword is read as a topic number, so the integer
                ' 350 is passed as its text form.
                .SetHelpKeyword(cmdAllForms, 350)
                .SetHelpNavigator(cmdAllForms, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub CmdAllMacros_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllMacros.Click
        ConvertMacros(True)
    End Sub

    Private Sub CmdAllMacros_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllMacros.MouseUp
        ' Same VB6 button mapping as the other MouseUp handlers; only a right-button release
        ' (value 2) acts.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        ' Unlike the help-topic handlers, this one sends no F1. It only fills the local title and
        ' slots 1 and 2 of the shared ArrLbls array with text for the Convert All Macros button.
        If Button = Compatibility.VB6.MouseButtonConstants.RightButton Then

            strTitle = "Convert All Macros"
            ArrLbls(1) = "Click to convert all the Macros from the displayed list to Access Modules. A Macro takes only a few seconds to convert depending on how complex it is. If there are more than 100 Macros in the database, it is recommended that you convert no more than about 25 of them at a time."
            ArrLbls(2) = "The converted Macros will be saved with the list of Access Modules for conversion to Visual Basic .NET."
        End If
    End Sub

    Private Sub CmdAllMods_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllMods.Click
        ConvertModules(True)
    End Sub


    Private Sub CmdAllMods_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllMods.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' Same F1 and topic-ID pattern as cmdAllForms, pointing at topic 370.
                .SetHelpKeyword(cmdAllMods, 370)
                .SetHelpNavigator(cmdAllMods, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub CmdAllObjs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllObjs.Click
        ConvertObjects(True)
    End Sub


    Private Sub CmdAllObjs_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllObjs.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' Topic 600 is used for the Convert All Objects button.
                .SetHelpKeyword(cmdAllObjs, 600)
                .SetHelpNavigator(cmdAllObjs, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub CmdAllQrys_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllQrys.Click
        ConvertQueries(True)
    End Sub


    Private Sub CmdAllQrys_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllQrys.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' Topic 380 is used for the Convert All Queries button.
                .SetHelpKeyword(cmdAllQrys, 380)
                .SetHelpNavigator(cmdAllQrys, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub cmdAllReports_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllReports.Click
        ConvertReports(True)
        ' Resets the page display after the reports are converted: the current page label reads 0,
        ' the last page shows TOTAL_PAGES, and Previous is disabled because no page precedes page
        ' 0.
        lblCurrentPage.Text = 0
        lblLastPage.Text = TOTAL_PAGES
        cmdPrev.Enabled = False
    End Sub

    Private Sub cmdAllReports_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdAllReports.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        ' Like the macros handler, this fills the title and ArrLbls(1) and ArrLbls(2) instead of
        ' opening a help topic. The first entry joins two paragraphs with vbCrLf.
        If Button = Compatibility.VB6.MouseButtonConstants.RightButton Then

            strTitle = "Convert All Reports"
            ArrLbls(1) = "Click to convert all Reports in the displayed list to Visual Basic Data Report Designer (.dsr) files. A Report takes only a few seconds to convert depending on how complex it is. If there are more than 100 Reports in the database, it is recommended that you convert no more than about 25 of them at a time." & vbCrLf & _
          "Use the free Visual Basic Access Report Viewer to Print or Preview Access Reports or to Export Access Reports to Microsoft Word without having to re-design the Access Reports."
            ArrLbls(2) = "The converted Reports will be saved to the directory displayed in the Save in field."
        End If
    End Sub

    ''' <summary>
    ''' Opens the shell folder picker and puts the chosen folder in txtCurDir. The dialog title
    ''' depends on the selected tab and on whether that tab's list holds one item or several.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowse.Click

        Dim intCount As Short
        Dim iResult As Integer
        Dim sPath As String
        Dim strProjectPath As String

        intCount = 0
        iResult = 0
        sPath = ""
        strProjectPath = ""

        strProjectPath = ""

        On Error GoTo Error_Handler

        ' Tab order: 0 Queries, 1 Forms, 2 Reports, 3 Macros, 4 Modules, 5 Objects. For example,
        ' tab 2 with three reports gives "Save Reports in Folder...", and with one report gives
        ' "Save Report in Folder...".
        Select Case tabSelect.SelectedIndex
            Case 0
                intCount = lstQueries.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Query in Folder...", "Save Queries in Folder...")
                End If
            Case 1
                intCount = lstForms.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Form in Folder...", "Save Forms in Folder...")
                End If
            Case 2
                intCount = lstReports.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Report in Folder...", "Save Reports in Folder...")
                End If
            Case 3
                intCount = lstMacros.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Macro in Folder...", "Save Macros in Folder...")
                End If
            Case 4
                intCount = lstModules.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Module in Folder...", "Save Modules in Folder...")
                End If
            Case 5
                intCount = lstObjects.Items.Count
                If intCount > 0 Then
                    strProjectPath = IIf(intCount = 1, "Save Object in Folder...", "Save Objects in Folder...")
                End If
        End Select

        ' An empty list or any other tab leaves the title empty. IIf treats a length of 0 as
        ' False, so the title falls back to "Browse Folders".
        strProjectPath = IIf(Len(strProjectPath), strProjectPath, "Browse Folders")

        Dim tBrowseInfo As BrowseInfo

        ' Passing the form's handle as owner makes the dialog belong to this form.
        tBrowseInfo.hWndOwner = Me.Handle.ToInt32
        tBrowseInfo.lpszTitle = lstrcat(strProjectPath, "")
        tBrowseInfo.ulFlags = 3
        ' SHBrowseForFolder returns a pointer to the chosen item's ID list, or 0 when the user
        ' cancels.
        iResult = SHBrowseForFolder(tBrowseInfo)

        If iResult = 0 Then
            'Cancel was clicked
            Exit Sub
        End If
        ' SHGetPathFromIDList needs a buffer of at least MAX_PATH (260) characters. It is filled
        ' with null characters, so a failed lookup leaves an empty path.
        sPath = New String(Chr(0), 260)
        ' The ID list pointer from the dialog is turned into a file-system path written into
        ' sPath.
        SHGetPathFromIDList(iResult, sPath)
        'this parse the path off the
        'full project path or file
        sPath = VB.Left$(sPath, InStr(sPath, Chr(0)) - 1)
        ' An empty path falls back to the process's current directory, so txtCurDir is never left
        ' blank by this routine.
        Me.txtCurDir.Text = IIf(Len(sPath), sPath, CurDir())
        Exit Sub

Error_Handler:
        ' Shows the error number and text, then continues at the statement after the one that
        ' failed.
        MsgBox("Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Save Objects In...")
        Resume Next

    End Sub

    Private Sub CmdBrowse_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdBrowse.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' Topic 400 is used for the Browse button.
                .SetHelpKeyword(cmdBrowse, 400)
                .SetHelpNavigator(cmdBrowse, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

    Private Sub CmdConvertFrm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConvertFrm.Click
        ' Passes False to ConvertForms, whereas the Convert All Forms button passes True.
        ConvertForms(False)
    End Sub


    Private Sub CmdConvertFrm_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdConvertFrm.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim strTitle As String

        Dim X1 As Single = Compatibility.VB6.Support.PixelsToTwipsX(eventArgs.X)
        Dim Y1 As Single = Compatibility.VB6.Support.PixelsToTwipsY(eventArgs.Y)

        strTitle = ""

        If Button = _
           Compatibility.VB6.MouseButtonConstants.RightButton Then

            System.Windows.Forms.SendKeys.Send("{F1}")
            With hlpVboc
                ' Topic 410 is used for the Convert Form button, with the same F1 pattern as the
                ' other help handlers.
                .SetHelpKeyword(cmdConvertFrm, 410)
                .SetHelpNavigator(cmdConvertFrm, System.Windows.Forms.HelpNavigator.TopicId)
            End With
        End If
    End Sub

End Class
