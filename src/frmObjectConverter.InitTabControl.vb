' Writes VB.NET construction statements for an Access tab control to output file 3. It emits one
' TabPage line for each page and one line for each qualifying control on that page. Subform
' controls, and the controls inside their forms, are emitted as GroupBox. Results are kept in
' class fields such as the tab offsets, page number and current object name. One error handler
' resumes past listed errors, keeps the last error number for the subform-opening logic, and shows
' a message for anything else.
Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' mctlCurr must expose Pages. The pages are walked twice: the first pass emits declarations,
    ''' and the second re-emits TabPage lines and sets mstrObjName to each control's checked name.
    ''' </summary>
    Public Sub InitTabControl(ByRef mctlCurr As Object)
        On Error GoTo InitTabControl_Err

        Dim mintParentType As Short
        Dim mintGrandParentType As Short
        Dim mintNumCtls As Short
        Dim mintNumPages As Short
        Dim mintErrCt As Short
        Dim mintLoopCt As Short
        Dim mintSubCtlCount As Short

        Dim mpagCurr As Object

        Dim mctlCopyPageObj As Object
        Dim mfrmSubForm As Object
        Dim mctlTabObj As Object
        Dim mintErrNum As Integer
        Dim mstrPageCaption, mstrParent As String
        Dim mstrName, mstrCurrName, mstrCopyPageCtlName As String
        Dim mstrTabName, mstrCtlName, mstrCtlType As String

        ' mstrObjName is overwritten for every control below, so its value on entry is saved for
        ' the error message and the nested subform lookup path.
        mstrCurrName = mstrObjName
        mctlTabObj = mctlCurr
        mblnInTabCtl = True
        mstrNumSpcs = Space(3)
        ' These are the first page's offsets from the tab control; for example, a tab Top of 100
        ' and a page Top of 460 give 360.
        mintTabHeight = mctlTabObj.Pages(0).Top - mctlTabObj.Top
        mintTabLeft = mctlTabObj.Pages(0).Left - mctlTabObj.Left
        mintNumPages = mctlTabObj.Pages.Count
        mintPageNum = 0

        For Each mpagCurr In mctlTabObj.Pages
            With mpagCurr
                mstrTabName = .Name
                PrintLine(3, "    Me." & mstrTabName & " = New System.Windows.Forms.TabPage 'InitTabControl(1)")
                mintNumCtls = .Controls.Count
                mintLoopCt = 0
                mintSubCtlCount = 0

                If mintNumCtls > 0 Then
                    mstrPageCaption = .Caption

                    ' mctlPageObj is a class field, not a local, so the error handler can still
                    ' read its SourceObject; it is cleared before the method ends.
                    For Each mctlPageObj In .Controls
                        With mctlPageObj
                            ' The values are reset first so that, if reading a parent's type
                            ' raises an error the handler resumes past, they hold 0 instead of the
                            ' previous control's type.
                            mintParentType = 0
                            mintGrandParentType = 0
                            mintParentType = .Parent.ControlType
                            mintGrandParentType = .Parent.Parent.ControlType

                            ' Only controls directly on a page or one level below it are emitted,
                            ' and anything inside an option group or on an option button is
                            ' skipped.
                            If ((mintParentType = Access.AcControlType.acPage Or mintGrandParentType = Access.AcControlType.acPage) _
                              And (mintParentType <> Access.AcControlType.acOptionGroup And mintParentType <> Access.AcControlType.acOptionButton) _
                              And (mintGrandParentType <> Access.AcControlType.acOptionGroup)) Then

                                mstrObjName = ChkObjName(.Name)

                                mstrCtlType = .GetType.Name
                                ' The last five characters of the runtime type name are cut, so
                                ' only a name of BoundObjectFrame plus five characters is mapped
                                ' to PictureBox.
                                mstrCtlType = Mid(mstrCtlType, 1, Len(mstrCtlType) - 5)
                                If mstrCtlType = "BoundObjectFrame" Then mstrCtlType = "PictureBox"

                                PrintLine(3, "    Me." & mstrObjName & " = New System.Windows.Forms." & mstrCtlType & " 'InitTabControl(2)")
                            ElseIf mintLoopCt >= mintNumCtls Then
                                Exit For
                            End If

                            If (.ControlType = Access.AcControlType.acSubform) Then

                                mstrCopyPageCtlName = .Name
                                mstrCtlName = ChkObjName(mstrCopyPageCtlName)
                                PrintLine(3, "    Me." & mstrCtlName & " = New System.Windows.Forms.GroupBox 'InitTabControl(3)")

                                If mblnInSubForm = True Then

                                    mstrParent = mctlCurr.Parent.Name

                                    ' Inside a subform, the nested form is reached through the
                                    ' parent control, the saved tab name, the page and the control
                                    ' name.
                                    mfrmSubForm = mfrmCurr.Controls(mstrParent)(mstrCurrName).Pages(mstrTabName).Controls(mstrCtlName).Form

                                    mblnSubformInTab = True

                                Else
                                    mfrmSubForm = mfrmCurr.Controls(mstrCtlName).Form
                                    ' mintErrNum is nonzero only if the handler caught an error
                                    ' since its last reset. The form is then opened in design view
                                    ' as an icon and fetched again: through the control for error
                                    ' 7784, otherwise from the open Forms collection.
                                    If mintErrNum > 0 Then
                                        pAccessApp.DoCmd.OpenForm(mstrCtlName, Access.AcFormView.acDesign, _
                                                                  DataMode:=Access.AcFormOpenDataMode.acFormPropertySettings, _
                                                                  WindowMode:=Access.AcWindowMode.acIcon)
                                        If mintErrNum = 7784 Then
                                            mfrmSubForm = mfrmCurr.Controls(mstrCtlName).Form
                                        Else
                                            mfrmSubForm = pAccessApp.Forms(mstrCtlName)
                                        End If
                                    End If
                                    mintErrNum = 0
                                End If

                                For Each mctlCopyPageObj In mfrmSubForm.Controls

                                    With mctlCopyPageObj
                                        mintParentType = 0
                                        mintGrandParentType = 0
                                        mintParentType = .Parent.ControlType
                                        mintGrandParentType = .Parent.Parent.ControlType

                                        ' Subforms, and controls whose parent or grandparent is a
                                        ' subform, become GroupBox lines; option-group contents
                                        ' are excluded.
                                        If (.ControlType = Access.AcControlType.acSubform Or mintParentType = Access.AcControlType.acSubform _
                                          Or mintGrandParentType = Access.AcControlType.acSubform) And (mintParentType <> Access.AcControlType.acOptionGroup _
                                          And mintParentType <> Access.AcControlType.acOptionButton) And (mintGrandParentType <> Access.AcControlType.acOptionGroup) Then
                                            ' mintSubCtlCount holds the subform's control count. When
                                            ' it is 0, the subform scan stops.
                                            mintSubCtlCount = mfrmSubForm.Controls.Count
                                            If mintSubCtlCount > 0 Then
                                                mstrName = ChkObjName(.Name)
                                                PrintLine(3, "    Me." & mstrName & " = New System.Windows.Forms.GroupBox 'InitTabControl(4)")
                                                mintLoopCt = mintLoopCt + 1
                                            Else
                                                Exit For
                                            End If

                                        ElseIf mintLoopCt >= mintNumCtls Then
                                            Exit For
                                        End If

                                    End With 'mctlCopyPageObj
                                Next

                            End If

                        End With

                        ' The same page and subform tests decide which controls count toward
                        ' mintLoopCt, the counter that ends the page scan above.
                        If (mctlPageObj.ControlType = Access.AcControlType.acSubform _
                          Or mctlPageObj.ControlType = Access.AcControlType.acPage _
                          Or mintParentType = Access.AcControlType.acPage _
                          Or mintGrandParentType = Access.AcControlType.acPage _
                          Or mintParentType = Access.AcControlType.acSubform) _
                          And (mintParentType <> Access.AcControlType.acOptionGroup _
                            And mintParentType <> Access.AcControlType.acOptionButton) _
                          And (mintGrandParentType <> Access.AcControlType.acOptionGroup) Then
                            mintLoopCt = mintLoopCt + 1
                        End If

                    Next

                End If

            End With

            mintPageNum = mintPageNum + 1
        Next

        mintPageNum = 0

        ' The second pass emits no control lines; it repeats the TabPage lines and refreshes
        ' mstrObjName and mblnInTabCtl for each control.
        For Each mpagCurr In mctlTabObj.Pages
            With mpagCurr
                mstrTabName = .Name
                PrintLine(3, "    Me." & mstrTabName & " = New System.Windows.Forms.TabPage 'InitTabControl(5)")

                mintNumCtls = .Controls.Count
                If mintNumCtls > 0 Then
                    For Each mctlPageObj In .Controls
                        With mctlPageObj
                            mintParentType = 0
                            mintGrandParentType = 0
                            mstrObjName = ChkObjName(.Name)

                            mintParentType = .Parent.ControlType
                            mintGrandParentType = .Parent.Parent.ControlType

                            If (mintParentType <> Access.AcControlType.acOptionGroup And mintParentType <> Access.AcControlType.acOptionButton) _
                              And (mintGrandParentType <> Access.AcControlType.acOptionGroup) Then
                                mblnInTabCtl = True
                            End If

                        End With 'mctlPageObj

                    Next

                Else
                    ' This pass ends at the first page with no controls, so later pages get no
                    ' TabPage line here.
                    Exit For
                End If

            End With 'mpagCurr

            mintPageNum = mintPageNum + 1
        Next mpagCurr

        mctlPageObj = Nothing

        mctlTabObj = Nothing

        Exit Sub

InitTabControl_Err:
        ' The error number is kept in mintErrNum so the subform branch can tell that an error
        ' happened since it last reset the value to 0.
        mintErrNum = Err.Number

        ' Each case returns to the statement after the failing one, except the single retry below.
        Select Case Err.Number
            Case 2186, 2452, 2455, 2459, 2462, 2465
                Resume Next
            Case 91, 92, 424, 438, 484, 7784
                Resume Next
            ' The first of these errors in a call sets mstrCopyPageCtlName from the page control's
            ' SourceObject and retries the failing statement. mintErrCt is never reset, so every
            ' later one resumes at the next statement.
            Case 2102, 2121, 2450, 2457, 2467, 2494
                mintErrCt = mintErrCt + 1
                If mintErrCt > 1 Then
                    Resume Next
                End If
                mstrCopyPageCtlName = mctlPageObj.SourceObject
                Resume
            Case Else
                ' Any other error is shown with the saved name of the tab control, and the scan
                ' then continues.
                MsgBox("InitTabControl(" & mstrCurrName & ") - Error #" & Err.Number & " " & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
        End Select
    End Sub

End Class
