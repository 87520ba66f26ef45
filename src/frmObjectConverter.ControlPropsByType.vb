' Routes each control of an Access form or report to a printer routine for its type, chosen by its
' ControlType value, and sets class-level flags that record which kinds of controls were found. On
' forms, custom controls are further sorted by their OLEClass name, and a class string qualified
' by type library is built from the control's Class value. Report controls go through a smaller
' dispatch that has its own line, rectangle and OLE printers. Both procedures run under On Error
' Resume Next, so a failing property read or printer call moves on to the next statement instead
' of stopping. Apart from mblnVbCtl, the flags set here are only ever set to True, so they stay
' set across later calls.
Imports Microsoft.Office.Interop.Access
Imports Scripting
Imports Microsoft.VisualBasic.PowerPacks

Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form

    '*******************************************
    '*         Class Level Declarations        *
    '*******************************************

    Public Sub GetControlProps(ByRef mctlCurr As Object)
        '********************************************************************************
        '* Procedure Name: GetControlProps
        '* Parameters:     mctlCurr
        '* Returns:        None
        '*
        '* Description:    This procedure is responsible for the retrieval of control
        '*                 information from the current control.
        '********************************************************************************

        Dim intPeriod As Short
        Dim strName As String
        Dim strTypeLib As String
        Dim strClass As String
        Dim strStripMsComLibVb As String
        Dim strControlName As String

        strName = ""
        strStripMsComLibVb = ""
        strTypeLib = ""
        strClass = ""
        strControlName = ""
        intPeriod = 0

        ' Clears any pending error so that Err reflects only what happens from this point; Resume
        ' Next then skips past any statement that fails.
        Err.Clear()
        On Error Resume Next
        ' mctlCurr is late-bound, so ControlType and the later Class and OLEClass reads are
        ' resolved at run time; the two object-frame kinds share the image printer on forms.
        Select Case mctlCurr.ControlType
            Case AcControlType.acBoundObjectFrame
                mblnVbCtl = True
                Call PrintImageProps(mctlCurr)
            Case AcControlType.acObjectFrame
                mblnVbCtl = True
                Call PrintImageProps(mctlCurr)
            Case AcControlType.acCheckBox
                mblnVbCtl = True
                Call PrintCheckBoxProps(mctlCurr)
            Case AcControlType.acComboBox
                mblnVbCtl = True
                Call PrintComboBoxProps(mctlCurr)
            ' Command buttons and toggle buttons share one printer.
            Case AcControlType.acCommandButton, AcControlType.acToggleButton
                mblnVbCtl = True
                Call PrintCommandButtonProps(mctlCurr)
            Case AcControlType.acCustomControl
                ' Every ActiveX control sets pblnCustCtl before its name is examined, including
                ' ones that fall to the Case Else label printer.
                pblnCustCtl = True
                strClass = mctlCurr.Class
                strName = mctlCurr.OLEClass

                ' A trailing "Ctrl" is dropped, so OLEClass "TreeCtrl" becomes "Tree". IIf
                ' evaluates both branches, so a name shorter than four characters makes
                ' Strings.Left get a negative length; the whole assignment is then skipped and
                ' strName keeps the raw OLEClass.
                strName = IIf(Strings.Right(strName, 4) = "Ctrl", Strings.Left(strName, Len(strName) - 4), strName)
                ' This is the 1-based position of the first period in the Class value, or 0 when
                ' there is none.
                intPeriod = InStr(strClass, ".")

                ' With Class "MSComctlLib.TreeCtrl.2" the period is at 12, so strTypeLib becomes
                ' "MSComctlLib." with the period kept.
                If Strings.Left(strClass, 2) = "MS" Then
                    mblnComCtl = True
                    strTypeLib = Strings.Left(strClass, intPeriod)
                Else
                    ' With Class "COMCTL.ListViewCtrl" the period is at 7, so strTypeLib becomes
                    ' "COMCTL" & "Lib.". With no period, Left gets -1, the assignment is skipped
                    ' and strTypeLib stays empty.
                    mblnComnCtl = True
                    strTypeLib = Strings.Left(strClass, intPeriod - 1) & "Lib."
                End If

                ' This gives a default such as "MSComctlLib.Tree"; several cases below overwrite
                ' it with a fixed or rebuilt name.
                strClass = strTypeLib & strName
                strControlName = strName

                ' Adodc, MSChart and Slider match but do nothing: no printer runs, and mblnVbCtl
                ' keeps whatever value an earlier call left.
                Select Case strControlName
                    Case "Adodc"
                    Case "Calendar", "MonthView"
                        'Print out the attributes of the available calendar control
                        mblnVbCtl = True
                        mblnCal = True
                        ' Calendar and MonthView are both reported under one fixed class name.
                        strClass = "MSACAL.Calendar"
                        Call PrintCalendarProps(mctlCurr)
                    Case "CommonDialog"
                        'Print out the attributes of the available common dialog control
                        mblnComnDlg = True
                        Call PrintCommonDialogProps(mctlCurr)
                    Case "DataGrid", "MSFlexGrid"
                        'Print out the attributes of the grid like controls
                        mblnVbCtl = True
                        mblnDataGrd = True
                        ' DataGrid and MSFlexGrid are both reported as the DataGrid class.
                        strClass = "MSDataGridLib.DataGrid"
                        Call PrintGridControlProps(mctlCurr)
                    Case "DTPicker"
                        'Print out the attributes of the date-time picker control
                        mblnVbCtl = True
                        mblnDataGrd = True
                        strClass = "MSComCtl2.DTPicker"
                        Call PrintDateTimePickerProps(mctlCurr)
                    Case "ImageList"
                        Call PrintImageListProps(mctlCurr)
                    Case "ImageComboCtl"
                        mblnVbCtl = True
                        strClass = Strings.Left(strClass, Len(strClass) - 3)
                    Case "ListView", "List View"
                        mblnVbCtl = True
                        Call PrintListViewProps(mctlCurr)
                    Case "MaskEdBox"
                        mblnVbCtl = True
                        Call PrintMaskEditProps(mctlCurr)
                    Case "Microsoft Forms 2.0"
                        mblnVbCtl = True
                        Call PrintPanelProps(mctlCurr)
                    Case "MSChart"
                    Case "Prog", "ProgCtl"
                        'Print out the attributes of the progress bar control
                        mblnVbCtl = True
                        ' For "Prog" this builds the type library prefix followed by
                        ' "ProgressBar".
                        strClass = strTypeLib & strControlName & "ressBar"
                        Call PrintProgressBarProps(mctlCurr)
                    Case "RichText"
                        mblnVbCtl = True
                        mblnRichTxt = True
                        ' "RichText" becomes "RichTextBox", and the next line prefixes the type
                        ' library.
                        strClass = strControlName & "Box"
                        strClass = strTypeLib & strClass
                        Call PrintRichTextProps(mctlCurr)
                    Case "SBar", "StatusBar"
                        'Print out the attributes of the available sbar control
                        mblnVbCtl = True
                        strClass = strTypeLib & "StatusBar"
                        Call PrintStatusBarProps(mctlCurr)
                    Case "Slider"
                    Case "TabStrip"
                        'Print out the attributes of the tabstrip control
                        mblnVbCtl = True
                        Call PrintTabStripProps(mctlCurr)
                    Case "Toolbar", "ToolBar"
                        'Print out the attributes of toolbar like controls
                        mblnVbCtl = True
                        Call PrintToolBarProps(mctlCurr)
                    Case "Tree"
                        'Print out the attributes of the tree view control
                        mblnVbCtl = True
                        strClass = strTypeLib & "TreeView"
                        Call PrintTreeViewProps(mctlCurr)
                    Case "UpDown"
                        'Print out the attributes of the Microsoft updown control
                        mblnVbCtl = True
                        Call PrintUpDownProps(mctlCurr)
                    Case "Microsoft Web Browser"
                        mblnVbCtl = True
                        Call PrintWebBrowserProps(mctlCurr)
                    Case Else
                        ' An unrecognised custom control is flagged as not a VB control and only
                        ' its label-style properties are printed.
                        mblnVbCtl = False
                        Call PrintLabelProps(mctlCurr)
                End Select
            Case AcControlType.acImage
                mblnVbCtl = True
                Call PrintImageProps(mctlCurr)
            Case AcControlType.acLabel
                mblnVbCtl = True
                Call PrintLabelProps(mctlCurr)
            Case AcControlType.acLine
                mblnVbCtl = True
                Call PrintLabelProps(mctlCurr)
            Case AcControlType.acListBox
                mblnVbCtl = True
                Call PrintListBoxProps(mctlCurr)
            Case AcControlType.acOptionButton
                mblnVbCtl = True
                Call PrintOptionButtonProps(mctlCurr)
            Case AcControlType.acOptionGroup
                mblnVbCtl = True
                ' Option groups also set the frame flag before their members are handled.
                mblnFrameCtl = True
                Call GetOptionGroupProps(mctlCurr)
            Case AcControlType.acRectangle
                mblnVbCtl = True
                Call PrintLabelProps(mctlCurr)
            Case AcControlType.acSubform
                mblnVbCtl = True
                ' The same subform control kind is handled as a subreport when the object being
                ' converted is a report.
                If mblnIsReport Then
                    Call GetSubReportProps(mctlCurr)
                Else
                    Call GetSubFormProps(mctlCurr)
                End If
                ' The flag is reset and mctlSubFrmObj is cleared after the subform call, so the
                ' next control does not inherit either value.
                mblnVbCtl = False
                mctlSubFrmObj = Nothing
            Case AcControlType.acTabCtl
                mblnVbCtl = True
                mblnTabCtl = True
                ' Tab controls count as custom controls as well as setting their own flag.
                pblnCustCtl = True
                Call GetTabControlProps(mctlCurr)
            Case AcControlType.acTextBox
                mblnVbCtl = True
                Call PrintTextBoxProps(mctlCurr)
            Case Else
                ' Here the printer runs before mblnVbCtl is set to False, so it sees the value
                ' left by the previous control.
                Call PrintLabelProps(mctlCurr)
                mblnVbCtl = False
        End Select

    End Sub


    ''' <summary>
    ''' Report-side counterpart of GetControlProps: it handles a narrower set of control types, and
    ''' every other type, including subreports and custom controls, goes to the rectangle printer.
    ''' </summary>
    Public Sub GetReportControlProps(ByRef mctlCurr As Object)
        '********************************************************************************
        '* Procedure Name: GetReportControlProps
        '* Parameters:     mctlCurr
        '* Returns:        None
        '*
        '* Description:    This procedure is responsible for the retrieval of all of the
        '*                 properties of controls found on a report.
        '********************************************************************************

        Dim intPeriod As Short
        Dim strName As String
        Dim strTypeLib As String
        Dim strClass As String
        Dim strStripMsComLibVb As String
        Dim strControlName As String

        strName = ""
        strStripMsComLibVb = ""
        strTypeLib = ""
        strClass = ""
        strControlName = ""
        intPeriod = 0

        ' Unlike the form routine, this one does not call Err.Clear first, so Err can still hold
        ' an error number from before this call.
        On Error Resume Next
        Select Case mctlCurr.ControlType
            ' Both object-frame kinds use the OLE printer here, whereas the form routine sends
            ' them to the image printer.
            Case AcControlType.acBoundObjectFrame, AcControlType.acObjectFrame
                mblnVbCtl = True
                Call PrintOLEProps(mctlCurr)
            Case AcControlType.acImage
                mblnVbCtl = True
                Call PrintImageProps(mctlCurr)
            Case AcControlType.acLabel
                mblnVbCtl = True
                Call PrintLabelProps(mctlCurr)
            Case AcControlType.acLine
                mblnVbCtl = True
                ' Lines and rectangles get dedicated printers on reports, while on forms both go
                ' to the label printer.
                Call PrintLineProps(mctlCurr)
            Case AcControlType.acRectangle
                mblnVbCtl = True
                Call PrintRectangleProps(mctlCurr)
            Case AcControlType.acTextBox
                mblnVbCtl = True
                Call PrintTextBoxProps(mctlCurr)
            Case Else
                ' As on forms, the fallback printer runs before mblnVbCtl is set to False.
                Call PrintRectangleProps(mctlCurr)
                mblnVbCtl = False
        End Select

    End Sub
End Class
