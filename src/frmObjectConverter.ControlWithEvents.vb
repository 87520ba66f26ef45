' Writes one "Friend WithEvents" field declaration per Access control to file number 3, so that
' file must already be open for output. The Windows Forms type is chosen from the control's
' ControlType, and for ActiveX controls from its OLE class name. The caller sets the declared name
' in mstrObjName before each call. Subforms on forms also read the shared state mblnDataGrd,
' mblnDataRepeater, mfrmSub and optContinuous, and the counter mintNumGridWiths persists across
' calls.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' mctlcurr is late-bound under Option Strict Off, so .ControlType, .Class, .OLEClass and the
	''' dialog properties are resolved at run time.
	''' </summary>
	Public Sub SetupWithEvents(ByVal mctlcurr As Object)

		Dim strClass As String
		Dim lngPos As Short
		Dim strLibrary As String
		Dim intNumGridWiths As Short
		Dim x As Short
		Dim chkName As String

		Dim strOLEClass As String = ""
		strLibrary = ""
		strClass = ""
		Dim strVBNativeClass As String = ""
		chkName = ""
		lngPos = 0
		x = 0
		intNumGridWiths = 0

		Err.Clear()

		' From here on, a failing statement is skipped and execution continues with the next one.
		' A property the control lacks therefore leaves its variable at the default set above
		' instead of stopping the export.
		On Error Resume Next

		With mctlcurr
			Select Case .ControlType

				Case Access.AcControlType.acBoundObjectFrame
					PrintLine(3, "  Friend WithEvents " & mstrObjName & " As System.Windows.Forms.PictureBox")

				Case Access.AcControlType.acObjectFrame
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.PictureBox")

				Case Access.AcControlType.acCheckBox
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.CheckBox")

				Case Access.AcControlType.acComboBox
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ComboBox")

				Case Access.AcControlType.acCommandButton, Access.AcControlType.acToggleButton
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Button")

				Case Access.AcControlType.acCustomControl
					strClass = .Class
					strOLEClass = .OLEClass

					' Drops a trailing "Ctrl" from the OLE class, so "DTPickerCtrl" (12
					' characters) becomes Left(…, 8) = "DTPicker", which is what the inner Select
					' matches on.
					strOLEClass = IIf(Strings.Right(strOLEClass, 4) = "Ctrl", Strings.Left(strOLEClass, Len(strOLEClass) - 4), strOLEClass)
					' Builds a library prefix from the class up to its first dot. For
					' "MSComctlLib.ListView", lngPos is 12 and the prefix is "MSComctlLib.". A
					' non-MS class such as "Abc.Foo" gives "AbcLib.". If there is no dot, lngPos
					' is 0 and Left(…, -1) raises an error, which Resume Next skips, leaving
					' strLibrary empty.
					lngPos = InStr(strClass, ".")
					If Strings.Left(strClass, 2) = "MS" Then
						strLibrary = Strings.Left(strClass, lngPos)
					Else
						strLibrary = Strings.Left(strClass, lngPos - 1) & "Lib."
					End If
					strClass = strLibrary & strOLEClass
					strVBNativeClass = strOLEClass

					' Matches on the stripped OLE name. "Adodc" emits no declaration at all, and
					' any unlisted name falls to Case Else and is declared as a Label.
					Select Case strVBNativeClass
						Case "Adodc"
						Case "Calendar", "MonthView"
							strClass = "MSACAL.Calendar"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.MonthCalendar")

						Case "CommonDialog"
							strClass = "MSComDlg.CommonDialog"

							' The dialog kind is inferred from which properties are set, tested in
							' this order. A FileName with MaxFileSize 0 gives open and with
							' MaxFileSize above 0 gives save. Then Color above 0 gives a color
							' dialog, a FontName gives a font dialog, and PrinterDefault of 0 or
							' more gives print preview. Because FileName is tested first, a dialog
							' with both FileName and Color becomes a file dialog.
							If (Len(.FileName) > 0 And .MaxFileSize = 0) Then
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.OpenFileDialog")

							ElseIf Len(.FileName) > 0 And .MaxFileSize > 0 Then
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.SaveFileDialog")

							ElseIf .Color > 0 Then
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ColorDialog")

							ElseIf Len(.FontName) > 0 Then
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.FontDialog")

							ElseIf .PrinterDefault >= 0 Then
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.PrintPreviewDialog")

							Else
								PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.OpenFileDialog")

							End If

						Case "DataGrid", "MSFlexGrid"
							strClass = "MSDataGridLib.DataGrid"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.DataGridView")

						Case "DTPicker"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.DateTimePicker")

						Case "ImageList"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ImageList")
						Case "ImageComboCtl"
							' Removes the last three characters, turning
							' "MSComctlLib.ImageComboCtl" into "MSComctlLib.ImageCombo".
							strClass = Strings.Left(strClass, Len(strClass) - 3)
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ComboBox")
						Case "ListView", "List View"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ListView")
						Case "MaskEdBox"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.MaskedTextBox")
						Case "Microsoft Forms 2.0"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Panel")
						Case "Microsoft Web Browser"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.WebBrowser")
						Case "Prog"
							' The OLE name here is only "Prog", so the class name is completed to
							' "…ProgressBar".
							strClass = strLibrary & strVBNativeClass & "ressBar"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ProgressBar")
						Case "RichText"
							strClass = strVBNativeClass & "Box"
							strClass = strLibrary & strClass
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.RichTextBox")
						Case "SBar", "StatusBar"
							strClass = strLibrary & "StatusBar"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.StatusStrip")
						Case "Slider"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")
						Case "TabStrip"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.TabControl")

						Case "Toolbar", "ToolBar"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ToolStrip")

						Case "Tree"
							strClass = strLibrary & "TreeView"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.TreeView")
						Case "UpDown"
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.NumericUpDown")
						Case Else
							PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")
					End Select

				Case Access.AcControlType.acImage
					PrintLine(3, "  Friend WithEvents " & mstrObjName & " As System.Windows.Forms.PictureBox")
				Case Access.AcControlType.acLabel
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")
				Case Access.AcControlType.acLine
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")
				Case Access.AcControlType.acListBox
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.ListBox")
				Case Access.AcControlType.acOptionButton
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.RadioButton")
				Case Access.AcControlType.acOptionGroup
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.GroupBox")
				Case Access.AcControlType.acPage
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.TabPage")
				Case Access.AcControlType.acRectangle
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")

				Case Access.AcControlType.acSubform
					' Reports get no declaration for subforms.
					If mblnIsReport Then
						'NOP
					Else
						PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.GroupBox")

						' Grid mode numbers each grid from the persistent counter. The first
						' qualifying subform emits DataGridView1 and the next DataGridView2, and
						' numbering continues across calls until mintNumGridWiths is reset
						' elsewhere.
						If mblnDataGrd And optContinuous(0).Checked Then
							mintNumGridWiths = mintNumGridWiths + 1
							intNumGridWiths = mintNumGridWiths
							PrintLine(3, vbTab & "Friend WithEvents DataGridView" & intNumGridWiths & " As System.Windows.Forms.DataGridView")
						ElseIf mblnDataRepeater Or optContinuous(1).Checked Then
							PrintLine(3, vbTab & "Friend WithEvents DataRepeater1 As Microsoft.VisualBasic.PowerPacks.DataRepeater")
							For x = 0 To mfrmSub.Form.Controls.Count - 1
								chkName = mfrmSub.Form.Controls(x).Name
								' Child names pass through ChkObjName before use, while the
								' subform itself uses mstrObjName.
								chkName = ChkObjName(chkName)
								' Reassigning the ByVal parameter does not change the caller's
								' reference. The outer With keeps the object it evaluated on
								' entry, because With evaluates its expression only once.
								mctlcurr = mfrmSub.Form.Controls(x)
								With mctlcurr
									If .GetType.Name = "TextBoxClass" Then
										PrintLine(3, vbTab & "Friend WithEvents " & chkName & " As System.Windows.Forms.TextBox")
									ElseIf .GetType.Name = "CheckBoxClass" Then
										PrintLine(3, vbTab & "Friend WithEvents " & chkName & " As System.Windows.Forms.CheckBox")
									ElseIf .GetType.Name = "LabelClass" Or .GetType.Name = "LineClass" Then
										PrintLine(3, vbTab & "Friend WithEvents " & chkName & " As System.Windows.Forms.Label")
									End If
								End With
							Next
						End If
					End If
				Case Access.AcControlType.acTabCtl
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.TabControl")
				Case Access.AcControlType.acTextBox
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.TextBox")
				' Any control type not listed above is declared as a Label.
				Case Else
					PrintLine(3, vbTab & "Friend WithEvents " & mstrObjName & " As System.Windows.Forms.Label")
			End Select
		End With

	End Sub
End Class
