' Writes the field declarations for an Access tab control into the Visual Basic .NET code being
' generated on file number 3. It declares a TabPage for each page, a typed control for each page
' member, and a GroupBox for each subform and for each subform nested in it. The caller must set
' mstrObjName to the tab control's name and open file 3 first; mstrObjName is then overwritten
' with each control name. The first pass also stores the first page's offset in mintTabHeight and
' mintTabLeft and sets the shared flags mblnInTabCtl and mblnSubformInTab. Errors go to a handler
' that mostly resumes at the next statement.
Option Explicit On

Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

#Region "Module level variables:"
#End Region


    '___________________________________________________________
    '----------------- TabControl ---------------------
    '___________________________________________________________
    Public Sub SetupTabControlWithEvents(ByVal mctlCurr)
        Dim mctlPageCtrlObj
        Dim mfrmPgCtlSub
        Dim mstrTabPageName As String
        Dim mstrTabPageCaption As String
        Dim mstrTabCtlName As String
        Dim mstrCtlTypeName As String
        Dim mstrGrpName As String
        Dim mstrGrpCtlName As String
        Dim mstrSrcObject As String
        Dim mstrParentName As String

        Dim mvarPage
        Dim mintErrNum As Integer
        Dim mintPageCount As Short
        Dim mintCtlCount As Short
        Dim mintParentType As Short
        Dim mintGrandParentType As Short
        Dim mintGCtlCount As Short
        Dim mintCount As Short
        Dim mintErrCt As Short

        mintGCtlCount = 0
        mintErrNum = 0


        mintPageCount = 0
        mintCtlCount = 0
        mintParentType = 0
        mintGrandParentType = 0

        mstrTabPageName = ""
        mstrTabPageCaption = ""
        mstrTabCtlName = ""
        mstrCtlTypeName = ""
        mstrGrpName = ""
        mstrGrpCtlName = ""
        mstrSrcObject = ""
        mstrParentName = ""

        mintErrCt = 0
        mintCount = 0

        On Error GoTo Err_Handler

        ' mstrObjName holds the tab control's name on entry. It is copied here because the loops
        ' below reuse mstrObjName for each control, while the subform lookup and the error message
        ' still need the tab name.
        mstrTabCtlName = mstrObjName

        'get name of tab control
        mblnInTabCtl = True
        mstrNumSpcs = Space(3)

        'set fixed screen units, offset in 0 page, need to get offset
        'and add this to top and left to get correct placement of
        'objects on the page.

        mintTabHeight = CShort(mctlCurr.Pages(0).Top - mctlCurr.Top)
        ' Page 0's offset from the tab control is used as the offset for every page. For example,
        ' a tab control at Top 1000 whose first page starts at Top 1360 gives mintTabHeight 360.
        mintTabLeft = CShort(mctlCurr.Pages(0).Left - mctlCurr.Left)
        mintPageCount = mctlCurr.Pages.Count
        mintPageNum = 0

        For Each mvarPage In mctlCurr.Pages
            mstrTabPageName = mvarPage.Name

            PrintLine(3, vbTab & "Friend WithEvents " & mstrTabPageName & " As System.Windows.Forms.TabPage 'SetupTabControlWithEvents(1)")
            mintCtlCount = mvarPage.Controls.Count
            mintGCtlCount = 0
            mintCount = 0

            If mintCtlCount > 0 Then
                mstrTabPageCaption = mvarPage.Caption
                For Each mctlPageObj In mvarPage.Controls
                    mctlPageCtrlObj = mctlPageObj
                    ' The types are reset before each read. If Parent or Parent.Parent raises an
                    ' error and the handler resumes at the next statement, the value from the
                    ' previous control is not reused, and a control whose grandparent cannot be
                    ' read keeps 0.
                    mintParentType = 0
                    mintGrandParentType = 0
                    mintParentType = mctlPageCtrlObj.Parent.ControlType
                    mintGrandParentType =
                                mctlPageCtrlObj.Parent.Parent.ControlType
                    ' Only controls that sit on a page directly or one level down are declared.
                    ' Any control inside an option group, or whose parent is an option button, is
                    ' left out.
                    If (mintParentType = Access.AcControlType.acPage Or mintGrandParentType = Access.AcControlType.acPage) _
                                And (mintParentType <> Access.AcControlType.acOptionGroup _
                                And mintParentType <> Access.AcControlType.acOptionButton) _
                                And mintGrandParentType <> Access.AcControlType.acOptionGroup Then
                        mstrObjName = modObjectConverter.ChkObjName(mctlPageCtrlObj.Name)

                        mstrCtlTypeName = mctlPageCtrlObj.GetType.Name
                        ' Drops the last five characters of the runtime type name to get the
                        ' Windows Forms class name, so a 15-character name keeps its first 10.
                        mstrCtlTypeName = Mid(mstrCtlTypeName, 1, Len(mstrCtlTypeName) - 5)
                        ' Both frame kinds are declared as PictureBox.
                        If mstrCtlTypeName = "BoundObjectFrame" Or mstrCtlTypeName = "ObjectFrame" Then
                            mstrCtlTypeName = "PictureBox"
                        End If
                        PrintLine(3, vbTab & " Friend WithEvents " & mstrObjName & " As System.Windows.Forms." & mstrCtlTypeName & " 'SetupTabControlWithEvents(2)")
                    ElseIf mintCount >= mintCtlCount Then
                        Exit For
                    End If
                    ' A subform is declared again as a GroupBox under its checked name. Its inner
                    ' form is then fetched so that the subforms nested in it can be declared too.
                    If mctlPageCtrlObj.ControlType = Access.AcControlType.acSubform Then
                        mstrSrcObject = mctlPageCtrlObj.Name
                        mstrGrpName = modObjectConverter.ChkObjName(mstrSrcObject)
                        PrintLine(3, vbTab & "Friend WithEvents " & mstrGrpName & " As System.Windows.Forms.GroupBox 'SetupTabControlWithEvents(3)")

                        If mblnInSubForm Then
                            mstrParentName = mctlCurr.Parent.Name
                            ' Inside a subform, the tab control is reached through its parent
                            ' control on mfrmCurr, then the page and the subform are looked up by
                            ' name.
                            mfrmPgCtlSub = mfrmCurr.Controls(mstrParentName)(mstrTabCtlName).Pages(mstrTabPageName). _
                                                     Controls(mstrGrpName).Form
                            mblnSubformInTab = True
                        Else
                            mfrmPgCtlSub = mfrmCurr.Controls(mstrGrpName).Form
                            ' mintErrNum is set by the error handler, so a failed lookup on the
                            ' line above is seen here after Resume Next. The form is then opened
                            ' in design view as an icon and read back either through the control
                            ' (error 7784) or from the Forms collection.
                            If mintErrNum > 0 Then
                                pAccessApp.DoCmd.OpenForm(mstrGrpName, Access.AcFormView.acDesign,
                                        WindowMode:=Access.AcWindowMode.acIcon)
                                If mintErrNum = 7784 Then
                                    mfrmPgCtlSub = mfrmCurr.Controls(mstrGrpName).Form
                                Else
                                    mfrmPgCtlSub = pAccessApp.Forms(mstrGrpName)
                                End If
                            End If
                            ' Cleared so the next subform does not see this error.
                            mintErrNum = 0
                        End If


                        ' mctlPageCtrlObj is reused as the loop variable over the subform's
                        ' controls, so the outer control reference is replaced here.
                        For Each mctlPageCtrlObj In mfrmPgCtlSub.Controls
                            mintParentType = 0
                            mintGrandParentType = 0
                            mintParentType =
                                    mctlPageCtrlObj.Parent.ControlType
                            mintGrandParentType =
                                      mctlPageCtrlObj.Parent.Parent.ControlType

                            If (mctlPageCtrlObj.ControlType = Access.AcControlType.acSubform Or
                                      mintParentType = Access.AcControlType.acSubform Or
                                      mintGrandParentType = Access.AcControlType.acSubform) And (mintParentType <> Access.AcControlType.acOptionGroup _
                                      And mintParentType <> Access.AcControlType.acOptionButton) _
                                      And mintGrandParentType <> Access.AcControlType.acOptionGroup Then 'paranoid check

                                ' mintGCtlCount holds the subform's total control count, and an
                                ' empty subform ends this inner loop.
                                mintGCtlCount = mfrmPgCtlSub.Controls.Count
                                If mintGCtlCount > 0 Then
                                    mstrGrpCtlName = modObjectConverter.ChkObjName(mctlPageCtrlObj.Name)
                                    PrintLine(3, vbTab & "Friend WithEvents " & mstrGrpCtlName & " As System.Windows.Forms.GroupBox 'SetupTabControlWithEvents(4)")
                                    ' Nested group boxes add to mintCount. The Exit For checks
                                    ' compare mintCount against the page's control count, so these
                                    ' group boxes can end the loops early.
                                    mintCount = mintCount + 1
                                Else
                                    Exit For
                                End If
                            ElseIf mintCount >= mintCtlCount Then
                                Exit For
                            End If

                            mctlPageCtrlObj = Nothing
                        Next
                    End If

                    mctlPageCtrlObj = Nothing
                    ' Counts the outer page control when it is a subform or a page, or when it
                    ' sits on a page or in a subform. If a subform was walked, the parent types
                    ' tested here are those left over from its last inner control.
                    If (mctlPageObj.ControlType = Access.AcControlType.acSubform Or
                            mctlPageObj.ControlType = Access.AcControlType.acPage Or
                            mintParentType = Access.AcControlType.acPage Or mintGrandParentType = Access.AcControlType.acPage Or
                            mintParentType = Access.AcControlType.acSubform) And
                            (mintParentType <> Access.AcControlType.acOptionGroup _
                            And mintParentType <> Access.AcControlType.acOptionButton) _
                            And mintGrandParentType <> Access.AcControlType.acOptionGroup Then
                        mintCount = mintCount + 1
                    End If
                Next mctlPageObj
            End If

            mvarPage = Nothing
            mintPageNum = CShort(mintPageNum + 1)
        Next mvarPage

        ' The second pass declares nothing; it stops at the first page that has no controls.
        mintPageNum = 0
        For Each mvarPage In mctlCurr.Pages
            mstrTabPageName = mvarPage.Name
            mintCtlCount = mvarPage.Controls.Count
            If mintCtlCount > 0 Then
                For Each mctlPageObj In mvarPage.Controls
                    mctlPageCtrlObj = mctlPageObj
                    mintParentType = 0
                    mintGrandParentType = 0
                    mstrObjName = modObjectConverter.ChkObjName(mctlPageCtrlObj.Name)
                    mintParentType = mctlPageCtrlObj.Parent.ControlType
                    mintGrandParentType =
                                mctlPageCtrlObj.Parent.Parent.ControlType
                    ' Apart from the name check, which rewrites mstrObjName, this pass only sets
                    ' mblnInTabCtl again for each control outside option groups.
                    If (mintParentType <> Access.AcControlType.acOptionGroup _
                            And mintParentType <> Access.AcControlType.acOptionButton) _
                            And mintGrandParentType <> Access.AcControlType.acOptionGroup Then
                        mblnInTabCtl = True
                    End If

                    mctlPageCtrlObj = Nothing
                Next mctlPageObj
            Else
                Exit For
            End If
            mvarPage = Nothing
            mintPageNum = CShort(mintPageNum + 1)
        Next mvarPage
        ' Releases the references held in mctlPageObj and the parameter before leaving.
        mctlPageObj = Nothing
        mctlCurr = Nothing


        Exit Sub

Err_Handler:
        ' The error number is kept in mintErrNum for the subform lookup check that runs after
        ' Resume Next returns.
        mintErrNum = Err.Number
        Select Case Err.Number
            ' Errors in these two lists are ignored, and execution resumes at the statement after
            ' the one that failed.
            Case 2455, 2452, 2459, 2462, 2465, 2186
                Resume Next
            Case 92, 91, 438, 424, 484, 7784
                Resume Next
            Case 2121, 2450, 2457, 2494, 2102, 2467
                mintErrCt = mintErrCt + 1
                ' mintErrCt is never reset in this call. Only the first of these errors re-reads
                ' SourceObject and retries the failing statement; later ones skip it.
                If mintErrCt > 1 Then
                    Resume Next
                End If
                ' SourceObject is read before Resume retries the failing statement. If the
                ' statement fails again, the handler is re-entered and the count sends it on with
                ' Resume Next.
                mstrSrcObject = mctlPageObj.SourceObject
                Resume
        End Select
        ' Any other error is reported with the tab control's name and then skipped.
        MsgBox("SetupTabTabControlWithEvents(" & mstrTabCtlName & ") - Error #" & Err.Number & " " & ErrorToString,
                vbCritical, "Access to Visual Basic .NET Object Converter (Eval)")
        Resume Next

    End Sub

End Class
