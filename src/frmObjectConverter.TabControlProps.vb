' Generates VB.NET designer lines for an Access tab control and works out the output file name for
' an Access module. Both write to form-level state shared with the rest of the converter, such as
' mstrObjName, mintPageNum and mblnInTabCtl, and output goes through PrintLine to file number 3.
' GetTabControlProps makes two passes over the tab's pages. The first writes the Controls.Add and
' Text lines that nest pages and their controls, including the controls of embedded subforms. The
' second hands each page control to GetControlProps. SetupModNames builds the .vb file name for a
' module, deletes any existing file with that name and stores the name in pstrCnvMod.
Imports System.Reflection

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The prefix is 17 characters long, which is why SetupModNames reads a converted macro's name
    ''' from position 18.
    ''' </summary>
    Private Const CONV_MACRO As String = "Converted Macro- "

    ''' <summary>
    ''' On entry, mstrObjName must hold the tab control's converted name. It is copied to
    ''' mstrTabObjName because the loops below overwrite mstrObjName for each child.
    ''' </summary>
    Public Sub GetTabControlProps(ByVal mctlCurr As Object)

        Dim mctlSubform As Object = Nothing
        Dim mfrmSub As Object = Nothing

        Dim mctlObj As Object = Nothing
        Dim mpagCurr As Object = Nothing
        ' The error handler sets this to the last error number. A nonzero value after reading a
        ' subform's Form causes that form to be opened in design view.
        Dim mintErrNum As Integer = 0
        Dim mintNumPages As Short = 0
        Dim mintNumObjs As Short = 0
        ' The parent and grandparent types decide where a control sits: directly on a page, inside
        ' a subform, or inside an option group or option button, which is excluded here.
        Dim mintParentType, mintGrandParentType As Short
        Dim mintObjCnt As Short = 0
        Dim mintErrCt As Short = 0
        Dim mintDataCtlCnt As Short = 0
        Dim mstrCtrlName As String = ""
        Dim mstrSubObjName As String = ""
        Dim mstrTabObjName As String = ""
        Dim mstrPageName As String = ""
        Dim mstrCaption As String = ""
        Dim mstrParentName As String = ""
        Dim mstrPgObjName As String = ""

        On Error GoTo GetTabControlProps_Err

        mstrTabObjName = mstrObjName

        PrintTabPageProps(mctlCurr)

        With mctlCurr
            mblnInTabCtl = True
            mstrNumSpcs = Space(3)
            ' These are offsets of the first page from the tab control. For example, a tab Top of
            ' 1440 and a page Top of 1800 give 360.
            mintTabHeight = mctlCurr.Pages(0).Top - mctlCurr.Top
            mintTabLeft = mctlCurr.Pages(0).Left - mctlCurr.Left

            mintNumPages = .Pages.Count
            mintPageNum = 0

            ' The first pass writes only nesting lines: each page is added to the tab, then each
            ' qualifying control is added to its page.
            For Each mpagCurr In .Pages
                mstrPageName = ChkObjName(mpagCurr.Name)
                mintNumObjs = mpagCurr.Controls.Count
                mintObjCnt = 0
                mintDataCtlCnt = 0

                mstrCaption = mpagCurr.Caption
                PrintLine(3, "    Me." & mstrTabObjName & ".Controls.Add(Me." & mstrPageName & ")")
                PrintLine(3, "    Me." & mstrPageName & ".Text = """ & mstrCaption & """")

                If mintNumObjs > 0 Then

                    For Each mctlPageObj In mpagCurr.Controls

                        mintParentType = 0
                        mintGrandParentType = 0

                        ' Both types were zeroed first. If either read fails and the handler
                        ' resumes at the next statement, the value left is 0 rather than the
                        ' previous control's type.
                        mintParentType = mctlPageObj.Parent.ControlType
                        mintGrandParentType = mctlPageObj.Parent.Parent.ControlType

                        If (mintParentType = Microsoft.Office.Interop.Access.AcControlType.acPage Or mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acPage) _
                             And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionButton _
                             And Not mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup Then

                            mstrObjName = ChkObjName(mctlPageObj.Name)
                            PrintLine(3, "    Me." & mstrPageName & ".Controls.Add(Me." & mstrObjName & ")")

                        Else

                            ' Once mintObjCnt reaches the page's control count, the rest of the
                            ' page is not scanned.
                            If mintObjCnt >= mintNumObjs Then Exit For

                        End If

                        If mctlPageObj.ControlType = Microsoft.Office.Interop.Access.AcControlType.acSubform Then

                            mstrPgObjName = mctlPageObj.Name
                            mstrCtrlName = ChkObjName(mstrPgObjName)

                            ' When the converter is already inside a subform, the tab lives on the
                            ' parent subform control, so the lookup goes through that control
                            ' rather than the form's own Controls.
                            If mblnInSubForm = True Then

                                mstrParentName = mctlCurr.Parent.Name
                                mctlSubform = mfrmCurr.Controls(mstrParentName)(mstrTabObjName).Pages(mstrPageName).Controls(mstrCtrlName)

                                mfrmSub = mctlSubform.Form
                                mblnSubformInTab = True

                            Else

                                ' If this read fails, the handler records mintErrNum and resumes
                                ' here, and the check below then opens the subform in design view.
                                mfrmSub = mfrmCurr.Controls(mstrCtrlName).Form

                                If mintErrNum > 0 Then
                                    ' The form opens in design view as an icon. After error 7784
                                    ' the code reads the form through the control again; after
                                    ' other errors it takes the form from the Forms collection.
                                    pAccessApp.DoCmd.OpenForm(mstrCtrlName, Microsoft.Office.Interop.Access.AcFormView.acDesign, Missing.Value, Missing.Value, Microsoft.Office.Interop.Access.AcFormOpenDataMode.acFormPropertySettings, Microsoft.Office.Interop.Access.AcWindowMode.acIcon, Missing.Value)
                                    If mintErrNum = 7784 Then
                                        mfrmSub = mfrmCurr.Controls(mstrCtrlName).Form
                                    Else
                                        mfrmSub = pAccessApp.Forms.Item(mstrCtrlName)
                                    End If
                                End If

                                ' This is cleared so a later subform does not take the design-view
                                ' path because of this error.
                                mintErrNum = 0

                            End If

                            ' Qualifying subform controls are added directly to the current page,
                            ' not to a subform container.
                            For Each mctlObj In mfrmSub.Controls

                                mintParentType = 0
                                mintGrandParentType = 0

                                mintParentType = mctlObj.Parent.ControlType
                                mintGrandParentType = mctlObj.Parent.Parent.ControlType

                                If (mctlObj.ControlType = Microsoft.Office.Interop.Access.AcControlType.acSubform _
                                        Or mintParentType = Microsoft.Office.Interop.Access.AcControlType.acSubform _
                                        Or mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acSubform) _
                                        And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionButton _
                                        And Not mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup Then

                                    ' This is the subform's total control count. If it is zero,
                                    ' scanning that subform ends.
                                    mintDataCtlCnt = mfrmSub.Controls.Count

                                    If mintDataCtlCnt > 0 Then
                                        mstrSubObjName = ChkObjName(mctlObj.Name)
                                        PrintLine(3, "    Me." & mstrPageName & ".Controls.Add(Me." & mstrSubObjName & ")")
                                        mintObjCnt = mintObjCnt + 1
                                    Else
                                        Exit For
                                    End If

                                Else
                                    If mintObjCnt >= mintNumObjs Then Exit For

                                End If

                            Next

                        End If

                        ' A counted control adds to mintObjCnt, which limits the scan through the
                        ' Exit For checks above.
                        If (mctlPageObj.ControlType = Microsoft.Office.Interop.Access.AcControlType.acSubform Or mctlPageObj.ControlType = Microsoft.Office.Interop.Access.AcControlType.acPage _
                                Or mintParentType = Microsoft.Office.Interop.Access.AcControlType.acPage _
                                Or mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acPage _
                                Or mintParentType = Microsoft.Office.Interop.Access.AcControlType.acSubform) _
                                And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionButton _
                                And Not mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup Then
                            mintObjCnt = mintObjCnt + 1
                        End If

                    Next

                End If
                mintPageNum = mintPageNum + 1
            Next
            mintPageNum = 0

            'Now set up properties
            For Each mpagCurr In .Pages
                ' In the second pass, mintPageNum again tracks the page index after being reset to
                ' 0 above. The page name is used here as read from Access.
                mstrPageName = mpagCurr.Name
                mintNumObjs = mpagCurr.Controls.Count

                If mintNumObjs > 0 Then

                    For Each mctlPageObj In mpagCurr.Controls
                        mintParentType = 0
                        mintGrandParentType = 0

                        mstrObjName = ChkObjName(mctlPageObj.Name)

                        mintParentType = mctlPageObj.Parent.ControlType
                        mintGrandParentType = mctlPageObj.Parent.Parent.ControlType

                        If Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup And Not mintParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionButton _
                            And Not mintGrandParentType = Microsoft.Office.Interop.Access.AcControlType.acOptionGroup Then

                            ' The flag is set again before every call and is cleared only after
                            ' both passes finish.
                            mblnInTabCtl = True
                            GetControlProps(mctlPageObj)

                        End If
                    Next

                End If

                mintPageNum = mintPageNum + 1
            Next

        End With

        mblnInTabCtl = False
        ' mstrCtrlName holds the last subform name seen. Only that form is closed, without saving,
        ' if it is loaded.
        If IsLoaded(mstrCtrlName) Then
            pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, mstrCtrlName, Microsoft.Office.Interop.Access.AcCloseSave.acSaveNo)
        End If

        Exit Sub

GetTabControlProps_Err:
        ' This is recorded for every error, including those resumed below, and the check after
        ' reading a subform's Form depends on it.
        mintErrNum = Err.Number

        Select Case Err.Number

            Case 2186, 2452, 2455, 2459, 2462, 2465
                Resume Next

            Case 91, 92, 424, 438, 484, 7784
                Resume Next

            ' mintErrCt is never reset in this call. Only the first of these errors reads
            ' SourceObject and retries the failing statement; later ones are skipped.
            Case 2102, 2121, 2450, 2457, 2467, 2494
                mintErrCt = mintErrCt + 1
                If mintErrCt > 1 Then
                    Resume Next
                End If
                mstrPgObjName = mctlPageObj.SourceObject
                Resume
        End Select

        ' Any other error is shown with the tab name, and execution continues with the next
        ' statement.
        MsgBox("GetTabControlProps(" & mstrTabObjName & ") - Error #" & Err.Number & " " & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next


    End Sub

    ''' <summary>
    ''' Prepares the conversion target for one Access module. It looks up the trimmed module name in
    ''' pAccessApp.Modules, derives a .vb file name in mstrVbDestDir and removes any old file there.
    ''' </summary>
    Public Sub SetupModNames(ByRef ModName As Object)

        Dim mmdlCurr As Microsoft.Office.Interop.Access.Module = Nothing

        Dim mstrVbDestFile As String = ""
        Dim mstrTheModName As String = ""
        Dim mstrTheExt As String = ""

        ' The data-control count restarts for each module.
        mlngNumDataCtls = 0

        Err.Clear()
        On Error GoTo ModNames_Err

        mstrAcModName = Trim(ModName)
        With pAccessApp
            mmdlCurr = .Modules(mstrAcModName)
            mstrTheExt = ".vb"

            ' mblnClassMod is only ever set to True in this method, never cleared.
            If mmdlCurr.Type = Microsoft.Office.Interop.Access.AcModuleType.acClassModule Then
                mblnClassMod = True
            End If

            ' For example, "Converted Macro- Startup" becomes "Macro_Startup". Mid from 18 assumes
            ' the prefix is at the start of the name.
            If InStr(mstrAcModName, CONV_MACRO) > 0 Then
                mstrTheModName = "Macro_" & Mid(mstrAcModName, 18)
            Else
                mstrTheModName = mstrAcModName
            End If
            mstrConvName = ChkObjName(mstrTheModName)
            ' Left with the full length keeps the whole name. For example, "Module1" gives
            ' "Module1.vb".
            mstrVbBasName = Trim(Strings.Left(mstrConvName, Len(mstrConvName))) & mstrTheExt
            mstrVbDestFile = mstrVbDestDir & mstrVbBasName

            ' Deleting an existing file means later output for this module does not mix with an
            ' earlier run.
            If Len(Dir(mstrVbDestFile)) > 0 Then
                Call Kill(mstrVbDestFile)
            End If

            pstrCnvMod = mstrVbBasName

        End With
        mmdlCurr = Nothing

        Exit Sub

ModNames_Err:
        ' Error 55 means a file is already open. File 1 is closed and the failing statement is
        ' retried. Any other error is reported, and the method continues with the next statement.
        If Err.Number <> 55 Then
            MsgBox("SetupModNames() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        Else
            FileClose(1)
            Resume
        End If
        Resume Next

    End Sub

End Class
