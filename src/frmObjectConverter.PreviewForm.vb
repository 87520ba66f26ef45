' Builds a Windows Forms preview of a Microsoft Access form. The named form is opened hidden in
' design view through the shared Access application, and its section heights are read. Each Access
' control is mapped to a matching Windows Forms control on Form1, with twips converted to pixels
' and each control pushed down by the heights of the sections above its own. Option groups and tab
' controls become GroupBox and TabControl containers whose children are built inline. Their names
' go into strFormItems so the outer loop skips them later. Tab page controls are also listed in
' mstrArrPageCtlName, which drives a final pass that shows only the first page's controls before
' Form1 is shown modally.
#Region "Imports statements"
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Security.Permissions
Imports System.Runtime.InteropServices.Marshal
Imports System.Reflection
Imports System.Drawing.Printing
#End Region

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Needs modObjectConverter.pAccessApp to hold a running Access application with a database
	''' that contains strFormName. Form1, ProgressBar1(1), lblPercent, lblCurDb and lblPct are
	''' filled or toggled here, and are restored before Form1 is shown. strFormName is only read,
	''' never assigned.
	''' </summary>
	Private Sub PreviewForm(ByRef strFormName As String)
		
		' Holds the number of the last error caught by e_Handler. The section reads below use it
		' as a flag for whether the read just made succeeded.
		Dim lngError As Integer
		Dim lngFrmCtlCount As Integer
		Dim intPageIndex As Short
		Dim intFormHt As Short
		Dim intHdrHt As Short
		Dim intFtrHt As Short
		Dim intDtlHt As Short
		Dim intPageHdrHt As Short
		Dim intPageFtrHt As Short
		Dim intSectionCount As Short
		Dim intNumOfCtls As Short
		Dim intCurCtl As Short
		Dim intTmp As Short
		' 1-based position of the control being processed, used for the progress bar and the
		' percentage label.
		Dim lngCtlsActual As Short
		
		Dim strNewCtlName As String = ""
		Dim strCtlName As String = ""
		' bFoundCtl is True when the current control's name is already in strFormItems.
		' bIsContainer keeps the generic placement code from running again for a GroupBox or
		' TabControl. bCtlFromArray records that a tab control was seen, which turns on the
		' page-visibility pass at the end.
		Dim bIsContainer, bFoundCtl, bCtlFromArray As Boolean
		Dim ctlNewCtl As Control
		Dim ctlCurCtl, objNewCtl, objCtlGrpCtl As Object
		Dim objCtlAccessTabPage As Object = Nothing
		Dim optAccessGrp As Microsoft.Office.Interop.Access.OptionGroup
		
		objNewCtl = Nothing : objCtlGrpCtl = Nothing : ctlCurCtl = Nothing
		
		Dim lblNewCtl As Label
		Dim txtNewCtl As TextBox
		Dim strCtlType As String
		Dim strCtlInFrm, strCtlInGrp, strCtlInPage, strCtlInTab As String
		Dim strBorderStyle, strCtlCaption, strDataControlCaption, strClass As String
		Dim frmAccessForm As Microsoft.Office.Interop.Access.Form, comAccessCom As Microsoft.Office.Interop.Access.[Module]
		' Names already handled. The array always ends with one empty spare slot: a name is
		' written into that slot, then the array grows by one to make a new spare.
		Dim strFormItems() As String
		Dim taAccessTabs As Microsoft.Office.Interop.Access.TabControl
		Dim pagAccessPage As Microsoft.Office.Interop.Access.Page
		
		
		strCtlInFrm = "" : strBorderStyle = "" : strCtlInTab = ""
		strCtlCaption = "" : strCtlType = "" : strDataControlCaption = ""
		strClass = "" : strCtlInPage = "" : strCtlInGrp = ""
		lngError = 0
		lngFrmCtlCount = 0
		intFormHt = 0
		intHdrHt = 0
		intPageHdrHt = 0
		intDtlHt = 0
		intPageFtrHt = 0
		intFtrHt = 0
		intSectionCount = 0
		intNumOfCtls = 0
		intPageIndex = 0
		intCurCtl = 0
		intTmp = 0
		lngCtlsActual = 0
		
		' Starts the page-control list with a single spare slot. Entries take the form page index
		' followed by the Access control name, for example "0txtCity".
		ReDim mstrArrPageCtlName(0)
		ReDim strFormItems(0)
		' With e_Handler ending in Resume Next, any failing statement from here on is skipped and
		' execution carries on at the next line, leaving variables at their earlier values.
		On Error GoTo e_Handler
		
		' Shows the wait cursor while the preview is built. It is set back to the default once the
		' control loop ends.
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		
		
		With modObjectConverter.pAccessApp
			' Access stays hidden, and the form is opened in design view so its layout properties
			' can be read without the form running.
			.Visible = False
			.DoCmd.OpenForm(strFormName, Microsoft.Office.Interop.Access.AcFormView.acDesign, , , Microsoft.Office.Interop.Access.AcFormOpenDataMode.acFormPropertySettings, Microsoft.Office.Interop.Access.AcWindowMode.acHidden)
			' Every open module is closed without saving before the form object is fetched.
			For	Each comAccessCom In .Modules
				.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acModule, comAccessCom.Name, Microsoft.Office.Interop.Access.AcCloseSave.acSaveNo)
			Next comAccessCom
			
			' If this lookup fails, the assignment is skipped, and the Nothing check before Form1
			' is shown reports that the form was closed.
			frmAccessForm = .Forms(strFormName)
			
		End With
		
		
		With frmAccessForm
			' A section the form lacks raises an error, so its height stays 0 and lngError becomes
			' non-zero. intSectionCount therefore counts only the sections that exist. lngError must be
			' reset after each read, or one missing section would also stop the later ones from
			' being counted.
			intHdrHt = .Section(Microsoft.Office.Interop.Access.AcSection.acHeader).Height
			If lngError = 0 Then
				intSectionCount = intSectionCount + 1
			End If
			lngError = 0
			
			intPageHdrHt = .Section(Microsoft.Office.Interop.Access.AcSection.acPageHeader).Height
			If lngError = 0 Then
				intSectionCount = intSectionCount + 1
			End If
			lngError = 0
			intDtlHt = .Section(Microsoft.Office.Interop.Access.AcSection.acDetail).Height
			If lngError = 0 Then
				intSectionCount = intSectionCount + 1
			End If
			lngError = 0
			intFtrHt = .Section(Microsoft.Office.Interop.Access.AcSection.acFooter).Height
			If lngError = 0 Then
				intSectionCount = intSectionCount + 1
			End If
			lngError = 0
			intPageFtrHt = .Section(Microsoft.Office.Interop.Access.AcSection.acPageFooter).Height
			If lngError = 0 Then
				intSectionCount = intSectionCount + 1
			End If
			lngError = 0
			
			' Total design height in twips. A missing section adds 0. Example: header 500, detail
			' 3000 and footer 400 give 3900.
			intFormHt = intHdrHt + intPageHdrHt + intDtlHt + intFtrHt + intPageFtrHt
			
			' Len used as a condition is True for any non-empty record source.
			If Len(.RecordSource) Then
				strDataControlCaption = "Data1"
			End If
			' The progress bar runs from its minimum to the form's control count, matching
			' lngCtlsActual at the last control.
			With ProgressBar1(1)
				.Visible = True
				.Value = .Minimum
				.Maximum = frmAccessForm.Controls.Count
			End With
			' Denominator for the percentage shown in lblPercent.
			intNumOfCtls = .Controls.Count
			lblPercent.Visible = True
			lblCurDb.Visible = False
			lblPct.Visible = True
			lblPct.Text = strFormName
			
			
			lngCtlsActual = 1
			
			For	Each ctlCurCtl In .Controls
				strNewCtlName = ""
				ProgressBar1(1).Value = lngCtlsActual
				' Example: the 3rd of 12 controls gives 3 / 12 × 100 = 25, shown as "25%".
				lblPercent.Text = VB6.Format((lngCtlsActual / intNumOfCtls) * 100, "##") & "%"
				bIsContainer = False
				' Linear search through recorded names. Children of option groups and tab pages
				' were recorded when their container was built, so they are found here and not
				' built a second time.
				For intTmp = 0 To UBound(strFormItems)
					If ctlCurCtl.Name = strFormItems(intTmp) Then
						bFoundCtl = True
						Exit For
					Else
						bFoundCtl = False
					End If
				Next 
				
				' The name is recorded whether or not it was found, which fills the spare slot and
				' then adds a new one.
				strFormItems(UBound(strFormItems)) = ctlCurCtl.Name
				ReDim Preserve strFormItems(UBound(strFormItems) + 1)
				' strNewCtlName is the control name with spaces turned into underscores. It is also the
				' key used to look up a custom control's class.
				If Not bFoundCtl Then
					strNewCtlName = Replace(ctlCurCtl.Name, " ", "_")
					
					'add the visible class of the New control or custom control
					' A control type not listed below is previewed as a plain control.
					ctlNewCtl = New Control
					' Maps the Access control type to a Windows Forms control. strCtlType is then
					' used by the generic code to decide label and text box handling.
					Select Case ctlCurCtl.ControlType
						
						Case Microsoft.Office.Interop.Access.AcControlType.acLabel
							strCtlType = "Label"
							ctlNewCtl = New Label
						Case Microsoft.Office.Interop.Access.AcControlType.acRectangle
							strCtlType = "Label"
							ctlNewCtl = New Label
						Case Microsoft.Office.Interop.Access.AcControlType.acLine, Microsoft.Office.Interop.Access.AcControlType.acPageBreak, Microsoft.Office.Interop.Access.AcControlType.acPage
							strCtlType = "Label"
							ctlNewCtl = New Label
						Case Microsoft.Office.Interop.Access.AcControlType.acImage
							strCtlType = "PictureBox"
							ctlNewCtl = New PictureBox
						Case Microsoft.Office.Interop.Access.AcControlType.acCommandButton, Microsoft.Office.Interop.Access.AcControlType.acToggleButton
							strCtlType = "Button"
							ctlNewCtl = New Button
						Case Microsoft.Office.Interop.Access.AcControlType.acOptionButton
							strCtlType = "RadioButton"
							ctlNewCtl = New RadioButton
						Case Microsoft.Office.Interop.Access.AcControlType.acCheckBox
							strCtlType = "CheckBox"
							ctlNewCtl = New CheckBox
						Case Microsoft.Office.Interop.Access.AcControlType.acOptionGroup
							strCtlType = "GroupBox"
							' The option group becomes a GroupBox placed straight on Form1. Its
							' children are built below and added inside it rather than to Form1.
							objNewCtl = New GroupBox
							'Create a container for this option group
							bIsContainer = True
							strCtlInGrp = ctlCurCtl.Name
							Form1.Controls.Add(objNewCtl)
							' Fetched again by name as a typed OptionGroup so its properties can
							' be read directly.
							optAccessGrp = frmAccessForm.Controls.Item(strCtlInGrp)
							With objNewCtl
								.BackColor = ColorTranslator.FromWin32(optAccessGrp.BackColor)
								.Enabled = optAccessGrp.Enabled
								.Height = VB6.TwipsToPixelsY(optAccessGrp.Height)
								.Left = VB6.TwipsToPixelsX(optAccessGrp.Left)
								.TabIndex = optAccessGrp.TabIndex
								.Tag = optAccessGrp.Tag
								
								' The vertical offset is the height of each non-empty section
								' above, plus a 260-twip band per such section. An empty section
								' adds neither.
								Select Case optAccessGrp.Section
									Case Microsoft.Office.Interop.Access.AcSection.acPageHeader
										If intHdrHt Then
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + optAccessGrp.Top)
										Else
											.Top = VB6.TwipsToPixelsY(intHdrHt + optAccessGrp.Top)
										End If
									' Example: header 600 and page header 400 give Top = 600 + 260
									' + 400 + 260 + the group's own Top.
									Case Microsoft.Office.Interop.Access.AcSection.acDetail
										If (intHdrHt <> 0 And intPageHdrHt <> 0) Then
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + optAccessGrp.Top)
										ElseIf intHdrHt Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + optAccessGrp.Top)
										ElseIf intPageHdrHt Then 
											.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + optAccessGrp.Top)
										Else 
											.Top = VB6.TwipsToPixelsY(optAccessGrp.Top)
										End If
									' The page footer is placed after the detail section. The
									' branches are tried in order and the first matching
									' combination of non-zero sections wins.
									Case Microsoft.Office.Interop.Access.AcSection.acPageFooter
										If (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0) Then
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + optAccessGrp.Top)
										ElseIf (intHdrHt <> 0 And intDtlHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf intDtlHt Then 
											.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + optAccessGrp.Top)
										Else 
											.Top = VB6.TwipsToPixelsY(optAccessGrp.Top)
										End If
									' Example: detail 3000 and page footer 500 with no headers
									' fall to the detail-and-page-footer branch, giving 3000 + 260
									' + 500 + 260 + Top.
									Case Microsoft.Office.Interop.Access.AcSection.acFooter
										If (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0 And intPageFtrHt <> 0) Then
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + intPageFtrHt + 260 + optAccessGrp.Top)
										ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + optAccessGrp.Top)
										ElseIf (intHdrHt <> 0 And intDtlHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0 And intPageFtrHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + intPageFtrHt + 260 + optAccessGrp.Top)
										ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + optAccessGrp.Top)
										ElseIf (intDtlHt <> 0 And intPageFtrHt <> 0) Then 
											.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + intPageFtrHt + 260 + optAccessGrp.Top)
										ElseIf intDtlHt Then 
											.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + optAccessGrp.Top)
										Else 
											.Top = VB6.TwipsToPixelsY(optAccessGrp.Top)
										End If
									Case Else
										.Top = VB6.TwipsToPixelsY(optAccessGrp.Top)
								End Select
								.Visible = optAccessGrp.Visible
								.Width = VB6.TwipsToPixelsX(optAccessGrp.Width)
							End With
							
							' Each member's name is recorded so the outer loop skips it when it
							' reaches that control in the form's Controls collection.
							For	Each objCtlGrpCtl In optAccessGrp.Controls
								strFormItems(UBound(strFormItems)) = objCtlGrpCtl.Name
								ReDim Preserve strFormItems(UBound(strFormItems) + 1)
								strNewCtlName = Replace(objCtlGrpCtl.Name, " ", "_")
								ctlNewCtl = New Control
								Select Case objCtlGrpCtl.ControlType
									Case Microsoft.Office.Interop.Access.AcControlType.acLabel
										strCtlType = "Label"
										ctlNewCtl = New Label
									Case Microsoft.Office.Interop.Access.AcControlType.acRectangle
										strCtlType = "Label"
										ctlNewCtl = New Label
									Case Microsoft.Office.Interop.Access.AcControlType.acLine, Microsoft.Office.Interop.Access.AcControlType.acPageBreak, Microsoft.Office.Interop.Access.AcControlType.acPage
										strCtlType = "Label"
										ctlNewCtl = New Label
									Case Microsoft.Office.Interop.Access.AcControlType.acImage
										strCtlType = "PictureBox"
										ctlNewCtl = New PictureBox
									Case Microsoft.Office.Interop.Access.AcControlType.acCommandButton, Microsoft.Office.Interop.Access.AcControlType.acToggleButton
										strCtlType = "Button"
										ctlNewCtl = New Button
									Case Microsoft.Office.Interop.Access.AcControlType.acOptionButton
										strCtlType = "OptionButton"
										ctlNewCtl = New RadioButton
									Case Microsoft.Office.Interop.Access.AcControlType.acCheckBox
										strCtlType = "CheckBox"
										ctlNewCtl = New CheckBox
									Case Microsoft.Office.Interop.Access.AcControlType.acOptionGroup
										strCtlType = "OptionGroup"
										ctlNewCtl = New GroupBox
									Case Microsoft.Office.Interop.Access.AcControlType.acBoundObjectFrame
										strCtlType = "PictureBox"
										ctlNewCtl = New GroupBox
									Case Microsoft.Office.Interop.Access.AcControlType.acTextBox
										strCtlType = "TextBox"
										ctlNewCtl = New TextBox
									Case Microsoft.Office.Interop.Access.AcControlType.acListBox
										strCtlType = "ListBox"
										ctlNewCtl = New ListBox
									Case Microsoft.Office.Interop.Access.AcControlType.acComboBox
										strCtlType = "ComboBox"
										ctlNewCtl = New ComboBox
									Case Microsoft.Office.Interop.Access.AcControlType.acSubform
										If objCtlGrpCtl.Form.DefaultView > 0 Then
											strCtlType = "DataGridView"
											ctlNewCtl = New DataGridView
										Else
											strCtlType = "PictureBox"
											ctlNewCtl = New PictureBox
										End If
									Case Microsoft.Office.Interop.Access.AcControlType.acObjectFrame
										strCtlType = "PictureBox"
										ctlNewCtl = New PictureBox
									Case Microsoft.Office.Interop.Access.AcControlType.acTabCtl
										strCtlType = "TabControl"
										ctlNewCtl = New TabControl
									Case Microsoft.Office.Interop.Access.AcControlType.acCustomControl
										' A custom control's class is looked up on the form by its
										' underscored name, and the control is previewed as a
										' PictureBox.
										strClass = frmAccessForm.Controls(strNewCtlName).Class
										strCtlType = strClass
										ctlNewCtl = New PictureBox
								End Select
								
								' Added inside the GroupBox, so Left and Top below are taken
								' relative to the group rather than to Form1.
								objNewCtl.Controls.Add(ctlNewCtl)
								With ctlNewCtl
									.Text = objCtlGrpCtl.Caption
									.BackColor = ColorTranslator.FromWin32(objCtlGrpCtl.BackColor)
									If Not Len(strDataControlCaption) = 0 Then
									End If
									.Enabled = objCtlGrpCtl.Enabled
									.Height = VB6.TwipsToPixelsY(objCtlGrpCtl.Height)
									' Moved 120 twips left of its Access position.
									.Left = VB6.TwipsToPixelsX(objCtlGrpCtl.Left - 120)
									.TabIndex = objCtlGrpCtl.TabIndex
									.TabStop = objCtlGrpCtl.TabStop
									.Tag = objCtlGrpCtl.Tag
									' Text is set after Caption. When both reads succeed, Text
									' wins; when this read fails, Resume Next keeps the Caption
									' value.
									.Text = objCtlGrpCtl.Text
									' Unlike top-level controls, these offsets add only section
									' heights, with no 260-twip bands.
									Select Case objCtlGrpCtl.Section
										Case Microsoft.Office.Interop.Access.AcSection.acPageHeader
											.Top = VB6.TwipsToPixelsY(intHdrHt + objCtlGrpCtl.Top)
										Case Microsoft.Office.Interop.Access.AcSection.acDetail
											.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt) + objCtlGrpCtl.Top)
										Case Microsoft.Office.Interop.Access.AcSection.acPageFooter
											.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt + intDtlHt) + objCtlGrpCtl.Top)
										Case Microsoft.Office.Interop.Access.AcSection.acFooter
											.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt + intDtlHt + intPageFtrHt) + objCtlGrpCtl.Top)
										Case Else
											.Top = VB6.TwipsToPixelsY(objCtlGrpCtl.Top)
									End Select
									' Converts back to twips and lifts the control by 100 twips
									' when it is lower than 100. Example: 1500 twips becomes 1400,
									' while 80 stays 80.
									.Top = VB6.TwipsToPixelsY(IIf(VB6.PixelsToTwipsY(.Top) > 100, VB6.PixelsToTwipsY(.Top) - 100, VB6.PixelsToTwipsY(.Top)))
									.Visible = objCtlGrpCtl.Visible
									.Width = VB6.TwipsToPixelsX(objCtlGrpCtl.Width)
									' Brings the child in front of its siblings inside the group.
									.BringToFront()
								End With
							Next 
						' A bound object frame is built as a GroupBox, while strCtlType says
						' "PictureBox", so the generic code treats it as neither a label nor a
						' text box.
						Case Microsoft.Office.Interop.Access.AcControlType.acBoundObjectFrame
							strCtlType = "PictureBox"
							ctlNewCtl = New GroupBox
						Case Microsoft.Office.Interop.Access.AcControlType.acTextBox
							strCtlType = "TextBox"
							ctlNewCtl = New TextBox
						Case Microsoft.Office.Interop.Access.AcControlType.acListBox
							strCtlType = "ListBox"
							ctlNewCtl = New ListBox
						Case Microsoft.Office.Interop.Access.AcControlType.acComboBox
							strCtlType = "ComboBox"
							ctlNewCtl = New ComboBox
						Case Microsoft.Office.Interop.Access.AcControlType.acSubform
							' A subform whose DefaultView is 0 is shown as a PictureBox. Any
							' greater value gives a DataGridView.
							If ctlCurCtl.Form.DefaultView > 0 Then
								strCtlType = "DataGridView"
								ctlNewCtl = New DataGridView
							Else
								strCtlType = "PictureBox"
								ctlNewCtl = New PictureBox
							End If
						Case Microsoft.Office.Interop.Access.AcControlType.acObjectFrame
							strCtlType = "PictureBox"
							ctlNewCtl = New PictureBox
						Case Microsoft.Office.Interop.Access.AcControlType.acTabCtl
							strCtlType = "TabControl"
							' This flag stays set for the rest of the call, so the page-visibility
							' pass runs once at the end for all tab controls.
							bCtlFromArray = True
							'Create a container for this tab control
							bIsContainer = True
							strCtlInTab = ctlCurCtl.Name
							' Typed reference to the Access tab control, used to walk its pages.
							taAccessTabs = .Controls.Item(strCtlInTab)
							objNewCtl = New TabControl
							Form1.Controls.Add(objNewCtl)
							' Placed as the controls on its pages are, below the sections above its own
							' (Choose by Section: 0 detail, 1 header, 2 footer, 3 page header, 4 page footer).
							objNewCtl.SetBounds(VB6.TwipsToPixelsX(ctlCurCtl.Left), VB6.TwipsToPixelsY(Choose(ctlCurCtl.Section + 1, intHdrHt + intPageHdrHt, 0, intHdrHt + intPageHdrHt + intDtlHt + intPageFtrHt, intHdrHt, intHdrHt + intPageHdrHt + intDtlHt) + ctlCurCtl.Top), VB6.TwipsToPixelsX(ctlCurCtl.Width), VB6.TwipsToPixelsY(ctlCurCtl.Height))
							' Zero-based page counter. It both indexes Pages and prefixes the
							' names stored in mstrArrPageCtlName.
							intPageIndex = 0
							For	Each pagAccessPage In taAccessTabs.Pages
								With pagAccessPage
									' Adds a tab page keyed by the Access page name, with the page
									' caption as its text. The page name is recorded so the outer
									' loop skips the page itself.
									objNewCtl.TabPages.Add(.Name, CObj(pagAccessPage).Caption)
									strFormItems(UBound(strFormItems)) = .Name
									ReDim Preserve strFormItems(UBound(strFormItems) + 1)
									
									' Walks the controls on the current page, reached through the
									' running page index.
									For	Each objCtlAccessTabPage In taAccessTabs.Pages(intPageIndex).Controls
										strFormItems(UBound(strFormItems)) = objCtlAccessTabPage.Name
										ReDim Preserve strFormItems(UBound(strFormItems) + 1)
										strNewCtlName = Replace(objCtlAccessTabPage.Name, " ", "_")
										' intCurCtl is shared across all pages and tab controls,
										' so entries keep being appended, each followed by a new
										' spare slot.
										mstrArrPageCtlName(intCurCtl) = intPageIndex & objCtlAccessTabPage.Name
										ReDim Preserve mstrArrPageCtlName(UBound(mstrArrPageCtlName) + 1)
										ctlNewCtl = New Control
										Select Case objCtlAccessTabPage.ControlType
											Case Microsoft.Office.Interop.Access.AcControlType.acLabel
												strCtlType = "Label"
												ctlNewCtl = New Label
											Case Microsoft.Office.Interop.Access.AcControlType.acRectangle
												strCtlType = "Label"
												ctlNewCtl = New Label
											Case Microsoft.Office.Interop.Access.AcControlType.acLine, Microsoft.Office.Interop.Access.AcControlType.acPageBreak, Microsoft.Office.Interop.Access.AcControlType.acPage
												strCtlType = "Label"
												ctlNewCtl = New Label
											Case Microsoft.Office.Interop.Access.AcControlType.acImage
												strCtlType = "PictureBox"
												ctlNewCtl = New PictureBox
											Case Microsoft.Office.Interop.Access.AcControlType.acCommandButton, Microsoft.Office.Interop.Access.AcControlType.acToggleButton
												strCtlType = "CommandButton"
												ctlNewCtl = New Button
											Case Microsoft.Office.Interop.Access.AcControlType.acOptionButton
												strCtlType = "OptionButton"
												ctlNewCtl = New RadioButton
											Case Microsoft.Office.Interop.Access.AcControlType.acCheckBox
												strCtlType = "CheckBox"
												ctlNewCtl = New CheckBox
											Case Microsoft.Office.Interop.Access.AcControlType.acOptionGroup
												strCtlType = "OptionGroup"
												ctlNewCtl = New GroupBox
											Case Microsoft.Office.Interop.Access.AcControlType.acBoundObjectFrame
												strCtlType = "PictureBox"
												ctlNewCtl = New PictureBox
											Case Microsoft.Office.Interop.Access.AcControlType.acTextBox
												strCtlType = "TextBox"
												ctlNewCtl = New TextBox
											Case Microsoft.Office.Interop.Access.AcControlType.acListBox
												strCtlType = "ListBox"
												ctlNewCtl = New ListBox
											Case Microsoft.Office.Interop.Access.AcControlType.acComboBox
												strCtlType = "ComboBox"
												ctlNewCtl = New ComboBox
											Case Microsoft.Office.Interop.Access.AcControlType.acSubform
												If objCtlAccessTabPage.Form.DefaultView > 0 Then
													strCtlType = "DataGridView"
													ctlNewCtl = New DataGridView
												Else
													strCtlType = "PictureBox"
													ctlNewCtl = New PictureBox
												End If
											Case Microsoft.Office.Interop.Access.AcControlType.acObjectFrame
												strCtlType = "PictureBox"
												ctlNewCtl = New PictureBox
											Case Microsoft.Office.Interop.Access.AcControlType.acTabCtl
												strCtlType = "TabControl"
												ctlNewCtl = New TabControl
											Case Microsoft.Office.Interop.Access.AcControlType.acCustomControl
												strClass = frmAccessForm.Controls(strNewCtlName).Class
												strCtlType = strClass
												ctlNewCtl = New PictureBox
										End Select
										
										' Page controls are added to Form1 itself, not to the
										' TabPage. Which page's controls appear is handled by the
										' visibility pass after the loop.
										Form1.Controls.Add(ctlNewCtl)
										With ctlNewCtl
											' The underscored name set here is the key the
											' visibility pass uses to find this control in
											' Form1.Controls.
											.Name = strNewCtlName
											.Text = objCtlAccessTabPage.Caption
											.BackColor = ColorTranslator.FromWin32(objCtlAccessTabPage.BackColor)
											If Not Len(strDataControlCaption) = 0 Then
											End If
											.Enabled = objCtlAccessTabPage.Enabled
											.Height = VB6.TwipsToPixelsY(objCtlAccessTabPage.Height)
											.Left = VB6.TwipsToPixelsX(objCtlAccessTabPage.Left)
											.TabIndex = objCtlAccessTabPage.TabIndex
											.TabStop = objCtlAccessTabPage.TabStop
											.Tag = objCtlAccessTabPage.Tag
											' As with option group members, only section heights
											' are added here, with no 260-twip bands.
											Select Case objCtlAccessTabPage.Section
												Case Microsoft.Office.Interop.Access.AcSection.acPageHeader
													.Top = VB6.TwipsToPixelsY(intHdrHt + objCtlAccessTabPage.Top)
												Case Microsoft.Office.Interop.Access.AcSection.acDetail
													.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt) + objCtlAccessTabPage.Top)
												Case Microsoft.Office.Interop.Access.AcSection.acPageFooter
													.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt + intDtlHt) + objCtlAccessTabPage.Top)
												Case Microsoft.Office.Interop.Access.AcSection.acFooter
													.Top = VB6.TwipsToPixelsY((intHdrHt + intPageHdrHt + intDtlHt + intPageFtrHt) + objCtlAccessTabPage.Top)
												Case Else
													.Top = VB6.TwipsToPixelsY(objCtlAccessTabPage.Top)
											End Select
											.Visible = objCtlAccessTabPage.Visible
											.Width = VB6.TwipsToPixelsX(objCtlAccessTabPage.Width)
											.BringToFront()
										End With
										' Moves to the next slot in mstrArrPageCtlName.
										intCurCtl = intCurCtl + 1
									Next 
									intPageIndex = intPageIndex + 1
								End With
							Next 
						' Looks up the class on the form by the underscored name and previews the
						' control as a PictureBox.
						Case Microsoft.Office.Interop.Access.AcControlType.acCustomControl
							strClass = .Controls(strNewCtlName).Class
							strCtlType = strClass
							ctlNewCtl = New PictureBox
					End Select
				End If
				
				'this is the main control code that gets executed for most controls.
				If Not bIsContainer And Not bFoundCtl Then
					bIsContainer = False
					'Add the control to the preview form
					Form1.Controls.Add(ctlNewCtl)
					'Get the original controls text property
					If strCtlType = "Label" Then
						' Only labels take their text from Caption. Other controls keep their
						' default text.
						ctlNewCtl.Text = ctlCurCtl.Caption
					End If
					' Access stores colours as Win32 integers, which FromWin32 turns into a Color.
					ctlNewCtl.BackColor = ColorTranslator.FromWin32(ctlCurCtl.BackColor)
					If strCtlType = "Label" Then
						lblNewCtl = ctlNewCtl
						' An Access BorderStyle of 0 gives no border. Any other value gives a
						' single line.
						lblNewCtl.BorderStyle = IIf(ctlCurCtl.BorderStyle = 0, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
					ElseIf strCtlType = "TextBox" Then 
						txtNewCtl = ctlNewCtl
						' Text boxes get a 3D border whatever their Access border setting.
						txtNewCtl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
					End If
					If Not Len(strDataControlCaption) = 0 Then
					End If
					ctlNewCtl.Height = VB6.TwipsToPixelsY(ctlCurCtl.Height)
					ctlNewCtl.Left = VB6.TwipsToPixelsX(ctlCurCtl.Left)
					ctlNewCtl.TabIndex = ctlCurCtl.TabIndex
					ctlNewCtl.TabStop = ctlCurCtl.TabStop
					ctlNewCtl.Tag = ctlCurCtl.Tag
					' Same section offset scheme as for option groups: heights of the non-empty
					' sections above plus 260 twips for each.
					Select Case ctlCurCtl.Section
						Case Microsoft.Office.Interop.Access.AcSection.acPageHeader
							If intHdrHt Then
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + ctlCurCtl.Top)
							Else
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + ctlCurCtl.Top)
							End If
						Case Microsoft.Office.Interop.Access.AcSection.acDetail
							If (intHdrHt <> 0 And intPageHdrHt <> 0) Then
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + ctlCurCtl.Top)
							ElseIf intHdrHt Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + ctlCurCtl.Top)
							ElseIf intPageHdrHt Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + ctlCurCtl.Top)
							Else 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(ctlCurCtl.Top)
							End If
						Case Microsoft.Office.Interop.Access.AcSection.acPageFooter
							If (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0) Then
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + ctlCurCtl.Top)
							ElseIf (intHdrHt <> 0 And intDtlHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf intDtlHt Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + ctlCurCtl.Top)
							Else 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(ctlCurCtl.Top)
							End If
						Case Microsoft.Office.Interop.Access.AcSection.acFooter
							If (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0 And intPageFtrHt <> 0) Then
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + intPageFtrHt + 260 + ctlCurCtl.Top)
							ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0 And intDtlHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf (intHdrHt <> 0 And intPageHdrHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intPageHdrHt + 260 + ctlCurCtl.Top)
							ElseIf (intHdrHt <> 0 And intDtlHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0 And intPageFtrHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + intPageFtrHt + 260 + ctlCurCtl.Top)
							ElseIf (intPageHdrHt <> 0 And intDtlHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intPageHdrHt + 260 + intDtlHt + 260 + ctlCurCtl.Top)
							ElseIf (intDtlHt <> 0 And intPageFtrHt <> 0) Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + intPageFtrHt + 260 + ctlCurCtl.Top)
							ElseIf intDtlHt Then 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(intDtlHt + 260 + ctlCurCtl.Top)
							Else 
								ctlNewCtl.Top = VB6.TwipsToPixelsY(ctlCurCtl.Top)
							End If
						Case Else
							ctlNewCtl.Top = VB6.TwipsToPixelsY(ctlCurCtl.Top)
					End Select
					ctlNewCtl.Visible = ctlCurCtl.Visible
					ctlNewCtl.Width = VB6.TwipsToPixelsX(ctlCurCtl.Width)
					' Reapplies position and size from the values just set, as single Location and
					' Size assignments.
					ctlNewCtl.Location = New System.Drawing.Point(ctlNewCtl.Left, ctlNewCtl.Top)
					ctlNewCtl.Size = New System.Drawing.Size(ctlNewCtl.Width, ctlNewCtl.Height)
					
				End If
				' Counts every control, including skipped ones, so the progress bar reaches its
				' maximum on the last control.
				lngCtlsActual = lngCtlsActual + 1
			Next ctlCurCtl
		End With
		
		System.Windows.Forms.Cursor.Current = Cursors.Default
		
		With Form1
			' Catches the case where the Access form was never obtained or was closed while its
			' controls were being read.
			If frmAccessForm Is Nothing Then
				MsgBox("The database and or Form '" & strFormName & "' was closed and cannot be displayed." & vbCrLf & "This may have been caused by code in a Macro or Module.", MsgBoxStyle.Information, "Preview Access Form")
				Exit Sub
			End If
			' Each clause requires BorderStyle = 0, so a border-less Access form always becomes a
			' sizable preview window.
			If (frmAccessForm.BorderStyle = 0) Or _
				(frmAccessForm.BorderStyle = 0 And Not frmAccessForm.ControlBox) Or _
				(frmAccessForm.BorderStyle = 0 And frmAccessForm.MinMaxButtons = 0) Then
				.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
			Else
				' The Access number is used as the Windows Forms enum value unchanged. For
				' example, 1 becomes FixedSingle.
				.FormBorderStyle = frmAccessForm.BorderStyle
			End If
			.Text = frmAccessForm.Caption
			
			' One band more than the sections found. Example: header, detail and footer present
			' gives intSectionCount 3, then 4, so 4 × 260 = 1040 twips are added to the summed section
			' heights.
			intSectionCount = intSectionCount + 1
			
			' Summed section heights plus 260 twips per band counted in intSectionCount, converted to
			' pixels.
			.Height = VB6.TwipsToPixelsY(intFormHt + (intSectionCount * 260))
			' The width gets 120 twips extra on top of the Access form width.
			.Tag = frmAccessForm.Tag
			.Width = VB6.TwipsToPixelsX(frmAccessForm.Width + 120)
			
			'Show only the controls on the first page of the tab control.
			If bCtlFromArray Then
				
				' Goes through every page entry, stopping before the empty spare slot at the end.
				For intCurCtl = 0 To UBound(mstrArrPageCtlName) - 1
					' Drops the leading page digit and turns spaces into underscores, so the
					' result matches the Name given to the preview control.
					strCtlInPage = Mid(mstrArrPageCtlName(intCurCtl), 2)
					strCtlInPage = Replace(strCtlInPage, " ", "_")
					' Example: "0txt City" makes txt_City visible, while "1lblNote" hides lblNote.
					' Controls on the first page stay visible and all others are hidden.
					If IsNumeric(VB.Left(mstrArrPageCtlName(intCurCtl), 1)) Then
						If CDbl(VB.Left(mstrArrPageCtlName(intCurCtl), 1)) = 0 Then
							Form1.Controls.Item(strCtlInPage).Visible = True
						Else
							Form1.Controls.Item(strCtlInPage).Visible = False
						End If
					End If
				Next intCurCtl
			End If
		End With
		
		'close the form
		pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, strFormName, Microsoft.Office.Interop.Access.AcCloseSave.acSaveNo)
		' Releases the reference to the closed Access form.
		frmAccessForm = Nothing
		'reset the progress bar
		With ProgressBar1(1)
			.Visible = False
			' Resets the progress bar and status labels to their idle state before the preview is
			' shown.
			.Value = .Minimum
		End With
		'reset the msg to the user
		lblPercent.Text = ""
		lblPercent.Visible = False
		' Restores the database label that was hidden while the controls were being read.
		lblCurDb.Visible = True
		lblPct.Visible = False
		lblPct.Text = ""
		'Display the New form
		Form1.ShowDialog()
		' Stops normal flow from falling through into the error handler below.
		Exit Sub
		
e_Handler: 
		
		' Records the error so the section reads can see it, then resumes at the statement after
		' the one that failed.
		lngError = Err.Number
		Resume Next
		
	End Sub
End Class
