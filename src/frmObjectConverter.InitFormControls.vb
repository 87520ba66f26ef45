Imports Access = Microsoft.Office.Interop.Access

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	'param wether we have an ADO data control on the form, instead of a datagrid-like control
	'param wether data control is part of a ContinuousForm
	'if a data repeater is needed (subform was in single form control)

	'parameter wether form is just opening

    ''' <summary>
    ''' Writes one designer line that creates the .NET control for the Access control passed in,
    ''' named by mstrObjName. Callers set mstrObjName before the call. Any control type not mapped
    ''' here becomes a Label, so the designer still gets a field for it.
    ''' </summary>
    Public Sub InitFormControls(ByVal mctlCurr As Object)
        Dim lngColIdx As Short
        Dim lstrLib As String
        Dim lstrClass As String
        Dim lstrctlTpName As String
        Dim lstrActiveX As String
        Dim lstrClassTmp As String
        Dim lintPeriodPos As Short
        Dim lintAccessFormDefaultView As Short
        Dim lintDataGridInit As Short

        lstrActiveX = ""
        lstrClass = ""
        lstrLib = ""
        lstrClassTmp = ""
        lstrctlTpName = ""

        lintPeriodPos = 0
        lintAccessFormDefaultView = 0
        lngColIdx = 0
        lintDataGridInit = 0
        ' Clearing first keeps an earlier error from showing up in Err during this call.
        Err.Clear()
        ' A failing property read must not stop the generated file. The failing statement is
        ' skipped and the next one runs. For example, a Class with no period makes the Left call
        ' below throw, and lstrLib stays "".
        On Error Resume Next

        'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.ControlType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        With mctlCurr
        Select Case .ControlType
            Case Access.AcControlType.acBoundObjectFrame
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.PictureBox")
            Case Access.AcControlType.acObjectFrame
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.PictureBox")
            Case Access.AcControlType.acCheckBox
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.CheckBox")
            Case Access.AcControlType.acComboBox
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ComboBox")
            Case Access.AcControlType.acCommandButton, Access.AcControlType.acToggleButton
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Button")
            Case Access.AcControlType.acCustomControl
                'Get ProgID info and convert to Dot Net Control Name
                'Get ProgID first
                'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.Class. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lstrClassTmp = .Class
                'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.OLEClass. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lstrActiveX = .OLEClass
                ' Strips a trailing "Ctrl" from the OLE class, e.g. "TabStripCtrl" gives
                ' "TabStrip". The case labels below match on this stripped name.
                lstrActiveX = IIf(Strings.Right(lstrActiveX, 4) = "Ctrl", Strings.Left(lstrActiveX, Len(lstrActiveX) - 4), lstrActiveX)
                lintPeriodPos = InStr(lstrClassTmp, ".")

                ' The "MS" test is case-sensitive.
                If Strings.Left(lstrClassTmp, 2) = "MS" Then
                    ' An "MS" class keeps its own library prefix with the period, e.g. "MSAbc.Foo"
                    ' gives "MSAbc.".
                    lstrLib = Strings.Left(lstrClassTmp, lintPeriodPos)
                Else
                    ' Other classes get "Lib." appended instead, e.g. "Abc.Foo" gives "AbcLib.".
                    lstrLib = Strings.Left(lstrClassTmp, lintPeriodPos - 1) & "Lib."
                End If


                lstrClassTmp = lstrLib & lstrActiveX
                lstrctlTpName = lstrActiveX

                'Special Cases
                'Map Calendar (OLE) to MonthView
                Select Case lstrctlTpName
                    ' An ADO data control writes no creation line.
                    Case "Adodc"

                    Case "Calendar", "MonthView"
                        lstrClassTmp = "MSACAL.Calendar"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.MonthCalendar")

                    Case "CommonDialog"
                        lstrClassTmp = "MSComDlg.CommonDialog"
                        'Need to test for OpenDialog, SaveDialog, Color, Font, and Printer
                        'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.FileName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.MaxFileSize. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If Len(.FileName) > 0 And .MaxFileSize = 0 Then
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.OpenFileDialog")
                            'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.MaxFileSize. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ElseIf Len(.FileName) > 0 And .MaxFileSize > 0 Then
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.SaveFileDialog")
                            'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.Color. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ElseIf .Color > 0 Then
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ColorDialog")
                            'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.Fontname. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ElseIf Len(.Fontname) > 0 Then
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.FontDialog")
                            'UPGRADE_WARNING: Couldn't resolve default property of object mctlCurr.PrinterDefault. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        ElseIf .PrinterDefault >= 0 Then
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.PrintPreviewDialog")
                        Else
                            PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.OpenFileDialog")
                        End If
                    Case "DataGrid", "MSFlexGrid"
                        lstrClassTmp = "MSDataGridLib.DataGrid"
                        'Check if the object is loaded (and not empty) so we can initialize it in Form Object Framework
                        lintDataGridInit = IIf(mblnObjFirstOpen, 1, 2)
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.DataGridView")
                    Case "DTPicker"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.DateTimePicker")
                    Case "ImageList"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ImageList")

                    Case "ImageComboCtl"
                        ' Drops the last three characters, e.g. lib & "ImageComboCtl" gives lib &
                        ' "ImageCombo".
                        lstrClassTmp = Strings.Left(lstrClassTmp, Len(lstrClassTmp) - 3)
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ComboBox")

                    Case "ListView", "List View"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ListView")
                    Case "MaskEdBox"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.MaskedTextBox")

                    Case "Microsoft Forms 2.0"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Panel")
                    Case "Slider"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")

                    Case "TabStrip"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TabControl")


                    Case "Toolbar", "ToolBar"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ToolStrip")

                    Case "Prog", "ProgCtl"
                        ' "Prog" gives lib & "ProgressBar".
                        lstrClassTmp = lstrLib & lstrctlTpName & "ressBar"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ProgressBar")

                    Case "RichText"
                        ' "RichText" gives lib & "RichTextBox".
                        lstrClassTmp = lstrctlTpName & "Box"
                        lstrClassTmp = lstrLib & lstrClassTmp
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.RichTextBox")

                    Case "SBar", "StatusBar"
                        lstrClassTmp = lstrLib & "StatusBar"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.StatusStrip")


                    Case "Tree"
                        lstrClassTmp = lstrLib & "TreeView"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TreeView")

                    Case "UpDown"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.NumericUpDown")

                    Case "Microsoft Web Browser"
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.WebBrowser")
                    ' An unmapped ActiveX control still gets a Label, so the generated code keeps
                    ' a field with its name.
                    Case Else
                        PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
                End Select


            Case Access.AcControlType.acImage
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.PictureBox")

            Case Access.AcControlType.acLabel
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
            Case Access.AcControlType.acLine
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
            Case Access.AcControlType.acListBox
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.ListBox")
            Case Access.AcControlType.acOptionButton
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.RadioButton")
                
			Case Access.AcControlType.acOptionGroup
				PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.GroupBox")
			Case Access.AcControlType.acPage
				PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TabPage")
			Case Access.AcControlType.acRectangle
				PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
			Case Access.AcControlType.acSubform
				' Have VBOC create a VB6-like subform control
				If mblnIsReport Then
					'nothing! (we treat a subreport as an unsupported object: set to obsolete)
				Else
					' Every subform on a form gets a GroupBox as its container, before its default
					' view is checked.
					PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.GroupBox")

					lintAccessFormDefaultView = GetSubFormDefaultView(mctlCurr)

					'0 = single, in which case - a custom control
					'1 = Continuous (either a Datagrid or a DataRepeater, depending on whether the user wants Dot Net to manage scrolling),
					Select Case lintAccessFormDefaultView
						' A single-view subform only sets the frame flag and writes no more lines.
						Case 0
							mblnFrameCtl = True
						Case 1
							' A continuous subform inside a form that is not itself continuous is
							' ported through an ADO data control.
							If Not mblnContForm Then
								'because - let's say this form is a SINGLE form - it doesn't matter how we port with respect to the form container!
								'DAO and JET recordsets would be same as they are with MSAccess forms
								'But ADO requires using a data control
								mblnAdo = True
								pblnCustCtl = True
							End If

							'SubformControls can be:
							Select Case optContinuous(0).Checked
								Case True
									''User wants to port continuous subform as a data grid (like in Access).
									''lstrDataGridInit is set to 1 if form object is first open
									''Not set on subsequent opens (just requeries the record source with the current ListSource)
									mintNumGridInits = mintNumGridInits + 1
									lintDataGridInit = mintNumGridInits
									' The grid is written under a numbered name, not mstrObjName.
									' It is added beside the GroupBox written above, not in place
									' of it.
									PrintLine(mconFFCloseSub, "    Me.DataGridView" & lintDataGridInit & " = New System.Windows.Forms.DataGridView")
									mblnDataGrd = True
								Case False
									mblnDataRepeater = True
							End Select
						Case Else 'with an ActiveX Data Control

							' Any other view always needs the ADO data control, whatever
							' mblnContForm holds.
							mblnAdo = True
							pblnCustCtl = True

							'Again, user wants to port a continuous form (data grid) as a DataGrid
							If optContinuous(0).Checked Then
								''lstrDataGridInit is set to 1 if form object is first open
								''Not set on subsequent opens (just requeries the record source with the current ListSource)
								mintNumGridInits = mintNumGridInits + 1
								lintDataGridInit = mintNumGridInits
								PrintLine(mconFFCloseSub, "    Me.DataGridView" & lintDataGridInit & " = New System.Windows.Forms.DataGridView")
								mblnDataGrd = True
							Else
								mblnDataRepeater = True
							End If
					End Select

					' This method only ever sets this field to True, so the value carries over
					' from earlier calls.
					If mblnDataRepeater Then
						'Set counter to length of frame.controls collection
						For lngColIdx = 0 To mfrmSub.Form.Controls.Count - 1
							'UPGRADE_WARNING: Couldn't resolve default property of object mfrmSub.Controls().Name. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							mstrObjName = mfrmSub.Form.Controls(lngColIdx).Name
							mstrObjName = ChkObjName(mstrObjName)
							'Assign curr. control to mctlCurr so we can examine it
							mctlCurr = mfrmSub.Form.Controls(lngColIdx)

							With mctlCurr
							' Children are matched by their interop runtime type name. Any type
							' not listed, such as a combo box, writes no line.
							Select Case .GetType.Name
								Case "TextBoxClass"
									PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TextBox")
					
								Case "CheckBoxClass"
									PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.CheckBox")
							
								Case "LabelClass"
									PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
								Case "LineClass"
									PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")
                            End Select
                            End With

                        Next lngColIdx


					End If
				End If
				' Cleared after every subform, including subreports.
				mctlSubFrmObj = Nothing
            Case Access.AcControlType.acTabCtl
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TabControl")
            Case Access.AcControlType.acTextBox
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.TextBox")
            Case Else
                PrintLine(mconFFCloseSub, "    Me.", mstrObjName, " = New System.Windows.Forms.Label")

        End Select
        End With

    End Sub
End Class
