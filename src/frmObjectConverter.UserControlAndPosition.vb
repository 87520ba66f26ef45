' Turns Access form and report controls into pieces of a generated Visual Basic user control, and
' works out where each control lands on the converted form. GetUserControlProps sorts one control
' by its Access control type and sets module flags that record whether it maps to a VB control and
' which component libraries it needs. For text, combo, list and check boxes it also writes a
' property with a change handler. GetControlLeft and GetFormSection turn an Access Left or Top
' into a position relative to an enclosing option group or tab control, and GetFormSection also
' stacks section heights. The methods read form-level state such as mstrObjName, mfrmCurr,
' mblnIsReport and the section heights instead of taking it as arguments.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.AcControlType
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the shared flags (mblnVbCtl, pblnCustCtl, the library flags) for one control and, for
    ''' four control types, writes its wrapper code. File numbers 1 and 3 must already be open, or
    ''' the writes fail.
    ''' </summary>
    Public Sub GetUserControlProps(ByRef mctlCurr As Object)

        Dim ctlType As Short
        Dim strOLEClass As String
        Dim strLibType As String
        Dim strClass As String
        Dim strCtrlName As String
        ' 1-based position of the first period in the control's Class, or 0 when there is none.
        Dim intPeriod As Short

        strOLEClass = ""
        strLibType = ""
        strClass = ""
        strCtrlName = ""
        intPeriod = 0

        ' Any property read or write that fails skips only that statement, so the locals keep the
        ' empty values set just above.
        On Error Resume Next

        With mctlCurr

            Select Case .ControlType

                Case acBoundObjectFrame
                    ' Only the flag is set here. No wrapper code is generated for this type, nor
                    ' for toggle buttons, option buttons or option groups.
                    mblnVbCtl = True

                'Convert the check box on the form to a public property of either
                'vbChecked or vbNullChecked

                Case acCheckBox
                    mblnVbCtl = True
                    ' PrintLine with only a file number writes an empty line. File 1 gets a blank
                    ' line before and after each block, while the generated members go to file 3.
                    Call PrintLine(1)
                    Call PrintLine(3, "Sub chk" & mstrObjName & "_Click()")
                    ' The Click handler reports the change to the container under the property's
                    ' own name, which matches the Get and Let written below.
                    Call PrintLine(3, "   PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "End Sub")
                    Call PrintLine(3, "Public Property Get " & mstrObjName & "() As Boolean")
                    Call PrintLine(3, "   Attribute " & mstrObjName & ".VB_MemberFlags = " & Chr(34) & 14 & Chr(34))
                    ' Get returns the comparison with vbChecked, so any other value of the box
                    ' reads as False.
                    Call PrintLine(3, "   " & mstrObjName & " = chk" & mstrObjName & ".Value = vbChecked")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(3, "Public Property Let " & mstrObjName & "(ByVal vNewValue As Boolean)")
                    ' Let writes only when CanPropertyChange allows it, and maps True/False back
                    ' to vbChecked/vbUnChecked.
                    Call PrintLine(3, "   If CanPropertyChange(" & Chr(34) & mstrObjName & Chr(34) & ") Then")
                    Call PrintLine(3, "      chk" & mstrObjName & ".Value = IIf(vNewValue, vbChecked, vbUnChecked)")
                    Call PrintLine(3, "      PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "   End If")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(1)

                Case acComboBox
                    mblnVbCtl = True
                    Call PrintLine(1)
                    ' Combo, list and text boxes share one pattern: a _Change handler, and a
                    ' Variant property bound to the control's Text.
                    Call PrintLine(3, "Sub cbo" & mstrObjName & "_Change()")
                    Call PrintLine(3, "   PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "End Sub")
                    Call PrintLine(3, "Public Property Get " & mstrObjName & "() As Variant")
                    Call PrintLine(3, "   Attribute " & mstrObjName & ".VB_MemberFlags = " & Chr(34) & 14 & Chr(34))
                    Call PrintLine(3, "   " & mstrObjName & " = cbo" & mstrObjName & ".Text")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(3, "Public Property Let " & mstrObjName & "(ByVal vNewValue As Variant)")
                    Call PrintLine(3, "   If CanPropertyChange(" & Chr(34) & mstrObjName & Chr(34) & ") Then")
                    Call PrintLine(3, "      cbo" & mstrObjName & ".Text = vNewValue")
                    Call PrintLine(3, "      PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "   End If")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(1)

                Case acToggleButton
                    mblnVbCtl = True

                    'Check if user control attached to the Access form
                Case acCustomControl
                    ' Set for every custom control, including ones whose name the inner Select
                    ' does not recognise.
                    pblnCustCtl = True
                    strClass = .Class
                    strOLEClass = .OLEClass
                    ' A trailing "Ctrl" is removed, e.g. "SliderCtrl" becomes "Slider"; other
                    ' names pass through unchanged.
                    strOLEClass = IIf(VB.Right(strOLEClass, 4) = "Ctrl", VB.Left(strOLEClass, Len(strOLEClass) - 4), strOLEClass)
                    intPeriod = InStr(strClass, ".")

                    'Assign either strOLEClass = MSComctlLib.** or CtlLib.**
                    If VB.Left(strClass, 2) = "MS" Then
                        mblnComCtl = True
                        strLibType = VB.Left(strClass, intPeriod)
                    Else
                        mblnComnCtl = True
                        strLibType = VB.Left(strClass, intPeriod - 1) & "Lib."
                    End If

                    ' Combines the prefix with the trimmed OLE class, e.g. "MSLib." and "Slider"
                    ' give "MSLib.Slider".
                    strClass = strLibType & strOLEClass
                    strCtrlName = strOLEClass

                    ' Only names listed here keep mblnVbCtl True. The library flags set above stay
                    ' set even in Case Else.
                    Select Case strCtrlName

                        Case "Adodc"
                            mblnVbCtl = True
                            mblnAdo = True
                            strClass = "MSAdodcLib.Adodc"

                        Case "Calendar"
                            mblnVbCtl = True
                            mblnCal = True
                            strClass = "MSACAL.Calendar"

                        Case "CommonDialog"
                            mblnVbCtl = True
                            mblnComnDlg = True
                            strClass = "MSComDlg.CommonDialog"

                        Case "DataGrid"
                            mblnVbCtl = True
                            mblnDataGrd = True
                            strClass = "MSDataGridLib.DataGrid"

                        Case "ImageList"
                            mblnVbCtl = True

                        Case "ImageComboCtl"
                            mblnVbCtl = True
                            ' Removes the last three characters, e.g. "MSLib.ImageComboCtl"
                            ' becomes "MSLib.ImageCombo".
                            strClass = VB.Left(strClass, Len(strClass) - 3)

                        Case "ListView"
                            mblnVbCtl = True

                        Case "Slider"
                            mblnVbCtl = True

                        Case "TabStrip"
                            mblnVbCtl = True

                        Case "Toolbar", "ToolBar"
                            mblnVbCtl = True

                        Case "Prog"
                            mblnVbCtl = True
                            ' The OLE class arrives here already shortened to "Prog", so the full
                            ' class name is rebuilt as prefix plus "ProgressBar".
                            strClass = strLibType & strCtrlName & "ressBar"

                        Case "RichText"
                            mblnVbCtl = True
                            mblnRichTxt = True
                            ' Gives prefix plus "RichTextBox", e.g. "MSLib.RichTextBox".
                            strClass = strCtrlName & "Box"
                            strClass = strLibType & strClass

                        Case "SBar"
                            mblnVbCtl = True
                            strClass = strLibType & "StatusBar"

                        Case "Tree"
                            mblnVbCtl = True
                            strClass = strLibType & "TreeView"

                        Case Else
                            mblnVbCtl = False
                    End Select

                Case acListBox
                    mblnVbCtl = True
                    Call PrintLine(1)
                    Call PrintLine(3, "Sub lst" & mstrObjName & "_Change()")
                    Call PrintLine(3, "   PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "End Sub")
                    Call PrintLine(3, "Public Property Get " & mstrObjName & "() As Variant")
                    Call PrintLine(3, "   Attribute " & mstrObjName & ".VB_MemberFlags = " & Chr(34) & 14 & Chr(34))
                    Call PrintLine(3, "   " & mstrObjName & " = lst" & mstrObjName & ".Text")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(3, "Public Property Let " & mstrObjName & "(ByVal vNewValue As Variant)")
                    Call PrintLine(3, "   If CanPropertyChange(" & Chr(34) & mstrObjName & Chr(34) & ") Then")
                    Call PrintLine(3, "      lst" & mstrObjName & ".Text = vNewValue")
                    Call PrintLine(3, "      PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "   End If")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(1)

                Case acOptionButton
                    mblnVbCtl = True

                Case acOptionGroup
                    mblnVbCtl = True
                    mblnFrameCtl = True

                Case acTextBox
                    mblnVbCtl = True
                    Call PrintLine(1)
                    Call PrintLine(3, "Sub txt" & mstrObjName & "_Change()")
                    Call PrintLine(3, "   PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "End Sub")
                    Call PrintLine(3, "Public Property Get " & mstrObjName & "() As Variant")
                    Call PrintLine(3, "   Attribute " & mstrObjName & ".VB_MemberFlags = " & Chr(34) & 14 & Chr(34))
                    Call PrintLine(3, "   " & mstrObjName & " = txt" & mstrObjName & ".Text")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(3, "Public Property Let " & mstrObjName & "(ByVal vNewValue As Variant)")
                    Call PrintLine(3, "   If CanPropertyChange(" & Chr(34) & mstrObjName & Chr(34) & ") Then")
                    Call PrintLine(3, "      txt" & mstrObjName & ".Text = vNewValue")
                    Call PrintLine(3, "      PropertyChanged " & Chr(34) & mstrObjName & Chr(34))
                    Call PrintLine(3, "   End If")
                    Call PrintLine(3, "End Property")
                    Call PrintLine(1)

                ' Any control type not listed above is marked as having no VB counterpart, and
                ' nothing is written for it.
                Case Else
                    mblnVbCtl = False
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Returns the control's Left on the converted form. Controls inside an option group or on a
    ''' tab page are measured from that container instead of from the section. The parent types
    ''' decide which ancestor's Left to subtract.
    ''' </summary>
    Public Function GetControlLeft(ByRef ctl As Object) As Integer
        'Updated 19-AUG-1999

        Dim intReturn As Integer
        Dim intParentLeft As Short
        Dim intParentType As Short
        Dim intGParentLeft As Short
        Dim intGParentType As Short
        Dim intGGParentLeft As Short

        intParentLeft = 0
        intParentType = 0
        intGParentLeft = 0
        intGParentType = 0
        intGGParentLeft = 0
        intReturn = 0

' After the handler runs, Resume Next continues at the following statement. A read that fails
' leaves its variable at 0, so a control with fewer ancestors falls through to the cases that test
' for nothing.
On Error GoTo GetControlLeft_Err

        With ctl
            intReturn = .Left
            intParentLeft = .Parent.Left
            intParentType = .Parent.ControlType
            intGParentLeft = .Parent.Parent.Left
            intGParentType = .Parent.Parent.ControlType
            intGGParentLeft = .Parent.Parent.Parent.Left

            Select Case intParentType

                ' The control is a label attached to an option button or check box, so its
                ' container is one level further up.
                Case acOptionButton, acCheckBox
                    If .ControlType = acLabel Then
                        If intGParentType = acOptionGroup Then
                            ' Measured from the group, floored at 0. Label Left 1500 with group
                            ' Left 1200 gives 300; with group Left 1600 it gives 0.
                            intReturn = IIf((intReturn - intGParentLeft) < 0, 0, (intReturn - intGParentLeft))
                        ElseIf intGParentType = acPage Then
                            If mintPageNum = 0 Then
                                intReturn = intReturn - intGGParentLeft
                            Else
                                intReturn = intReturn - intGGParentLeft
                            End If
                        Else
                            intReturn = intReturn
                        End If
                    End If

                Case acOptionGroup
                    ' Buttons, check boxes and labels directly in the group are offset from the
                    ' group's Left and clamped the same way. Other control types keep their Left.
                    If .ControlType = acCheckBox Or .ControlType = acOptionButton Or .ControlType = acToggleButton Or .ControlType = acLabel Then
                        intReturn = IIf((intReturn - intParentLeft) < 0, 0, (intReturn - intParentLeft))
                    End If

                Case acSubform
                    If .ControlType = acLabel And intGParentType = acPage Then
                        If mintPageNum = 0 Then
                            intReturn = intReturn - intGGParentLeft
                        Else
                            intReturn = intReturn - intGGParentLeft
                        End If
                    End If

                ' A control placed directly on a page is measured from the page's parent. Left
                ' 2000 on a tab control at Left 500 gives 1500, with no clamp at 0.
                Case acPage
                    If intGParentType = acTabCtl Or intGParentType = acPage Then
                        If mintPageNum = 0 Then
                            intReturn = intReturn - intGParentLeft
                        Else
                            intReturn = intReturn - intGParentLeft
                        End If
                    End If

                Case Else
                    ' A control one level below a page, such as a label attached to a control on
                    ' it, is measured from the tab control above that page.
                    If intGParentType = acPage Then
                        If mintPageNum = 0 Then
                            intReturn = intReturn - intGGParentLeft
                            intReturn = intReturn
                        Else
                            intReturn = intReturn - intGGParentLeft
                        End If
                    Else
                        intReturn = intReturn
                    End If

            End Select
        End With

        GetControlLeft = intReturn

GetControlLeft_End:

        Exit Function

GetControlLeft_Err:

        'Something is not set - probably a pseudo control
        If Err.Number = 6 Then
            intReturn = 32767
        ElseIf Err.Number = 2186 Or Err.Number = 2452 Or Err.Number = 2455 Or Err.Number = 2459 Or Err.Number = 2465 Then
            'Progress Bar throws an error
            'if the below page is the default then the size of the form will be zero
        Else
            MsgBox("GetControlLeft(" & mstrObjName & ") - Error #" & Err.Number & " " & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
        End If

        ' Continues with the statement after the one that failed. This also clears Err for the
        ' caller.
        Resume Next

    End Function

    ''' <summary>
    ''' Returns the control's Top on the converted form, the twin of GetControlLeft. A control in
    ''' an option group or on a tab page is measured from the group or the tab control, chosen by
    ''' the same parent types; callers then add 9 or take off 18. Any other control is placed below
    ''' the sections stacked above its own: header, page header, detail, page footer, footer, and
    ''' on a report the group headers before the detail and their footers after it.
    ''' </summary>
    Public Function GetFormSection(ByRef ctl As Object) As Integer

        Dim intReturn As Integer
        Dim intParentTop As Integer
        Dim intParentType As Short
        Dim intGParentTop As Integer
        Dim intGParentType As Short
        Dim intGGParentTop As Integer
        Dim intSect As Short

        intReturn = 0
        intParentTop = 0
        intParentType = 0
        intGParentTop = 0
        intGParentType = 0
        intGGParentTop = 0

        ' A value that cannot be read stays 0; a control on the form has no parent type.
        On Error GoTo GetFormSection_Err

        With ctl
            ' The reads match GetControlLeft. The Top values are held in Integer, so only the two
            ' ControlType reads are Short.
            intReturn = .Top
            intParentTop = .Parent.Top
            intParentType = .Parent.ControlType
            intGParentTop = .Parent.Parent.Top
            intGParentType = .Parent.Parent.ControlType
            intGGParentTop = .Parent.Parent.Parent.Top

            If intParentType = acOptionGroup And (.ControlType = acCheckBox Or .ControlType = acOptionButton Or .ControlType = acToggleButton Or .ControlType = acLabel) Then
                ' Same floor at 0 as GetControlLeft: Top 900 in a group at Top 1000 gives 0.
                intReturn = IIf((intReturn - intParentTop) < 0, 0, (intReturn - intParentTop))
            ElseIf (intParentType = acOptionButton Or intParentType = acCheckBox) And .ControlType = acLabel And intGParentType = acOptionGroup Then
                intReturn = IIf((intReturn - intGParentTop) < 0, 0, (intReturn - intGParentTop))
            ElseIf intParentType = acPage Then
                ' Unlike the option group case, this offset is not clamped, so a control above the
                ' tab control's Top comes out negative.
                intReturn = intReturn - intGParentTop
            ElseIf intGParentType = acPage Then
                ' A label attached to a control on a page.
                intReturn = intReturn - intGGParentTop
            ElseIf .Parent IsNot mfrmCurr And .Parent.GetType.Name = "FormClass" Then
                ' A control of a subform's form keeps its Top in that form.
            Else
                ' Section numbers in the order they are stacked; Choose takes a height by number.
                For Each intSect In IIf(mblnIsReport, New Short() {1, 3, 5, 7, 9, 11, 0, 12, 10, 8, 6, 4, 2}, New Short() {1, 3, 0, 4, 2})
                    ' Stops at the control's own section, so only the sections above it are added.
                    ' A Section that matches no entry adds every listed height.
                    If intSect = .Section Then Exit For
                    ' Choose is 1-based, hence intSect + 1. A form control in detail with Top 200,
                    ' header height 600 and page header height 300 gives 200 + 600 + 300 = 1100.
                    intReturn = intReturn + Choose(intSect + 1, mintFrmDetail, mintFrmHdr, mintFrmFooter, mintFrmPgHdr, mintFrmPgFtr, mintGroupLevel1Hdr, mintGroupLevel1Ftr, mintGroupLevel2Hdr, mintGroupLevel2Ftr, mintGroupLevel3Hdr, mintGroupLevel3Ftr, mintGroupLevel4Hdr, mintGroupLevel4Ftr)
                Next
            End If
        End With

        GetFormSection = intReturn

        Exit Function

GetFormSection_Err:
        ' Resume Next also clears Err, which callers test after this call.
        Resume Next

    End Function

    ''' <summary>
    ''' Its callers run only when mblnIsReport is set, so GetFormSection stacks the report's
    ''' sections with the group levels.
    ''' </summary>
    Public Function GetReportSection(ByRef ctl As Object) As Integer
        GetReportSection = GetFormSection(ctl)
    End Function

End Class
