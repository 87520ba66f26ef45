' Fills the form's list views with the names of queries, forms, macros, modules and reports read
' from the open DAO database in mdbsCurr, and switches on the matching command buttons once a list
' has items. Each Get*Names routine walks one DAO collection or container, adds each name to a
' list view with its own image index, stores it in a module-level string array and shows a total
' in a label. Each Enable*Buttons routine then reads its list's item count into a module-level
' counter, so it must run after that list is filled. InsertObjectNames runs this clear, fill and
' enable sequence for forms, modules and objects.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	Public WithEvents _fraConvert_1 As System.Windows.Forms.GroupBox
	Public WithEvents optReportPreview As System.Windows.Forms.RadioButton
	Public WithEvents optReportPrint As System.Windows.Forms.RadioButton
	Public WithEvents optReportAction As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
	Public WithEvents _Toolbar1_Button1_ButtonMenu1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu6 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu7 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1_ButtonMenu8 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripDropDownButton
	Public WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button4 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button5 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents _Toolbar1_Button6 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button7 As System.Windows.Forms.ToolStripButton
#End Region 
	
	Private WithEvents mtabStrip As ComctlLib.TabStrip
	Private WithEvents mDataCtl As DAO.Connection
	
	''' <summary>
	''' Moves forward one page through DispNextPage.
	''' </summary>
	Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim bRetval As Boolean
		bRetval = DispNextPage()
	End Sub
	
	''' <summary>
	''' Moves back one page through DispPrevPage.
	''' </summary>
	Private Sub cmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrev.Click
		Dim bRetval As Boolean
		bRetval = DispPrevPage()
	End Sub
	
	''' <summary>
	''' Counts the refreshed query list into mintNumQrys and only ever enables controls. With zero
	''' items nothing changes. With one item the convert and browse buttons are enabled. From two
	''' items on, the plural tooltip, the selection label and the select-all button are set as well.
	''' </summary>
	Public Sub EnableQryButtons()
		
		lstQueries.Refresh()
		mintNumQrys = lstQueries.Items.Count
		If mintNumQrys > 0 Then
			Me.cmdConvertQry.Enabled = True
			Me.cmdBrowse.Enabled = True
			If mintNumQrys > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertQry, "Convert Selected Queries")
				Me.LblQuerySel.Text = "Select Queries to Convert"
				Me.cmdAllQrys.Enabled = True
			End If
		End If
	End Sub
	
	''' <summary>
	''' Follows the same pattern as EnableQryButtons, except that a non-empty form list also enables
	''' cmdObjProps.
	''' </summary>
	Public Sub EnableFrmButtons()
		
		lstForms.Refresh()
		mintNumForms = lstForms.Items.Count
		If mintNumForms > 0 Then
			Me.cmdConvertFrm.Enabled = True
			Me.cmdBrowse.Enabled = True
			Me.cmdObjProps.Enabled = True
			If mintNumForms > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertFrm, "Convert Selected Forms")
				Me.lblFormSel.Text = "Select Forms to Convert"
				Me.cmdAllForms.Enabled = True
			End If
		End If
	End Sub
	
	Public Sub EnableMacButtons()
		
		lstMacros.Refresh()
		mintNumMacros = lstMacros.Items.Count
		If mintNumMacros > 0 Then
			Me.cmdConvertMac.Enabled = True
			Me.cmdBrowse.Enabled = True
			If mintNumMacros > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertMac, "Convert Selected Macros")
				Me.LblMacroSel.Text = "Select Macros to Convert"
				Me.cmdAllMacros.Enabled = True
			End If
		End If
	End Sub
	
	Public Sub EnableModButtons()
		
		lstModules.Refresh()
		mintNumMods = lstModules.Items.Count
		If mintNumMods > 0 Then
			Me.cmdConvertMod.Enabled = True
			Me.cmdBrowse.Enabled = True
			If mintNumMods > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertMod, "Convert Selected Modules")
				Me.LblModSel.Text = "Select Modules to Convert"
				Me.cmdAllMods.Enabled = True
			End If
		End If
	End Sub
	
	Public Sub EnableRptButtons()
		
		lstReports.Refresh()
		mintNumReports = lstReports.Items.Count
		If mintNumReports > 0 Then
			Me.cmdConvertRpt.Enabled = True
			Me.cmdBrowse.Enabled = True
			If mintNumReports > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertRpt, "Convert Selected Reports")
				Me.lblReportSel.Text = "Select Reports to Convert"
				Me.cmdAllReports.Enabled = True
			End If
		End If
	End Sub
	
	''' <summary>
	''' Follows the same count rules; from two items on, the label says forms or modules can be
	''' chosen for the .NET project.
	''' </summary>
	Public Sub EnableObjButtons()
		
		lstObjects.Refresh()
		mintNumObjs = lstObjects.Items.Count
		If mintNumObjs > 0 Then
			Me.cmdConvertObj.Enabled = True
			Me.cmdBrowse.Enabled = True
			If mintNumObjs > 1 Then
				ToolTip1.SetToolTip(Me.cmdConvertObj, "Convert Selected Objects")
				Me.LblObjSel.Text = "Select Forms or Modules to Convert to Visual Basic .NET Project"
				Me.cmdAllObjs.Enabled = True
			End If
		End If
	End Sub
	
	Public Sub GetQueryNames()
		
		Dim lstQueryNames As System.Windows.Forms.ListViewItem
		Dim qdStorage As DAO.QueryDef
		Dim strQryName As String
		Dim intNumQueries As Short
		strQryName = ""
		intNumQueries = 0
		' The array starts with bounds 0 to 1 and slot 0 stays empty. Each kept name goes into the
		' current last slot, and the array then grows by one, so the last slot is always a blank
		' spare.
		ReDim mstrArrAcQrys(1)
		
		On Error GoTo QueryError
		' If the database has no query definitions, the loop is skipped and the total stays at 0.
		intNumQueries = mdbsCurr.QueryDefs.Count
		If intNumQueries > 0 Then
			For	Each qdStorage In mdbsCurr.QueryDefs
				strQryName = qdStorage.Name
				' Names beginning with a tilde are left out of both the list and the array.
				If Microsoft.VisualBasic.Left(strQryName, 1) <> "~" Then
					lstQueryNames = lstQueries.Items.Add(strQryName, 0)
					mstrArrAcQrys(UBound(mstrArrAcQrys)) = strQryName
					ReDim Preserve mstrArrAcQrys(UBound(mstrArrAcQrys) + 1)
				End If
			Next qdStorage
			' With n names kept, the upper bound is n + 1. For example, three kept queries fill
			' slots 1 to 3 and leave UBound at 4, so the total is 4 - 1 = 3.
			intNumQueries = UBound(mstrArrAcQrys) - 1
		End If
		' Str puts a leading space before a non-negative number, giving text such as "Total
		' Queries: 3".
		Me.lblQueryTime.Text = "Total Queries:" & Str(intNumQueries)
		Me.lblQueryTime.Visible = True
		Exit Sub
		
' After the message, Resume Next continues with the statement after the one that failed, so the
' later steps still run.
QueryError: 
		MsgBox("GetQueryNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
	End Sub
	
	Public Sub GetFormNames()
		
		Dim ctrCurrent As DAO.Container
		Dim docCurrent As DAO.Document
		Dim lstLstItem As System.Windows.Forms.ListViewItem
		Dim intNumForms As Short
		Dim strLblTxt, strFormName As String
		Dim intCNTRL_PROBLEM_FORM As Short
		strFormName = ""
		strLblTxt = ""
		intNumForms = 0
		intCNTRL_PROBLEM_FORM = 0
		
		' Only the combo box is cleared here; lstForms is cleared by InsertObjectNames before this
		' routine is called.
		ReDim mstrArrAcForms(1)
		Me.cboFormNames.Items.Clear()
		
		On Error GoTo FormError
		ctrCurrent = mdbsCurr.Containers("Forms")
		
		For	Each docCurrent In ctrCurrent.Documents
			strFormName = docCurrent.Name
			' The two converter forms are excluded by name. The first empty name ends the loop, so
			' no names after it are read.
			If strFormName <> "frmObjectConverter" And strFormName <> "frmObjectConverterStartup" Then
				If Len(strFormName) = 0 Then Exit For
				lstLstItem = Me.lstForms.Items.Add(strFormName, 1)
				Me.cboFormNames.Items.Add(strFormName)
				mstrArrAcForms(UBound(mstrArrAcForms)) = strFormName
				ReDim Preserve mstrArrAcForms(UBound(mstrArrAcForms) + 1)
			End If
		Next docCurrent
		' The total is the upper bound minus one, because slot 0 and the spare last slot hold no
		' name.
		intNumForms = UBound(mstrArrAcForms) - 1
		With Me.lblFormTotal
			.Text = "Total Forms:" & Str(intNumForms)
			.Visible = True
		End With
		Exit Sub
		
FormError: 
		MsgBox("GetFormNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
	End Sub
	
	Public Sub GetMacroNames()
		
		Dim docCurrent As DAO.Document
		Dim ctrCurrent As DAO.Container
		Dim strMacroName As String
		Dim lstLstItem As System.Windows.Forms.ListViewItem
		Dim intNumMacros As Short
		strMacroName = ""
		intNumMacros = 0
		ReDim mstrArrAcMacros(1)
		
		On Error GoTo MacError
		' Macros come from the DAO container named "Scripts" and get image index 3 in the list.
		ctrCurrent = mdbsCurr.Containers("Scripts")
		
		For	Each docCurrent In ctrCurrent.Documents
			strMacroName = docCurrent.Name
			' An empty name stops the loop, and the total counts only the names read before it.
			If Len(strMacroName) = 0 Then Exit For
			lstLstItem = Me.lstMacros.Items.Add(strMacroName, 3)
			mstrArrAcMacros(UBound(mstrArrAcMacros)) = strMacroName
			ReDim Preserve mstrArrAcMacros(UBound(mstrArrAcMacros) + 1)
		Next docCurrent
		intNumMacros = UBound(mstrArrAcMacros) - 1
		
		Me.lblMacroTime.Text = "Total Macros:" & Str(intNumMacros)
		Me.lblMacroTime.Visible = True
		Exit Sub
		
MacError: 
		MsgBox("GetMacroNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
	End Sub
	
	Public Sub GetModuleNames()
		
		Dim docCurrent As DAO.Document
		Dim ctrCurrent As DAO.Container
		Dim strModuleName As String
		Dim lstLstItem As System.Windows.Forms.ListViewItem
		Dim intNumMods As Short
		strModuleName = ""
		intNumMods = 0
		ReDim mstrArrAcMods(1)
		
		On Error GoTo ModuleError
		ctrCurrent = mdbsCurr.Containers("Modules")
		
		For	Each docCurrent In ctrCurrent.Documents
			strModuleName = docCurrent.Name
			' The three converter modules are excluded by name before the empty-name check.
			If strModuleName <> "modObjectConverter" And strModuleName <> "modObjectConverterHelp" And strModuleName <> "modObjectConverterRefs" Then
				If Len(strModuleName) = 0 Then Exit For
				lstLstItem = Me.lstModules.Items.Add(strModuleName, 4)
				mstrArrAcMods(UBound(mstrArrAcMods)) = strModuleName
				ReDim Preserve mstrArrAcMods(UBound(mstrArrAcMods) + 1)
			End If
		Next docCurrent
		' Uses the same count rule: with two modules kept, UBound is 3 and the total is 2.
		intNumMods = UBound(mstrArrAcMods) - 1
		Me.lblModuleTime.Text = "Total Modules:" & Str(intNumMods)
		Me.lblModuleTime.Visible = True
		Exit Sub
		
ModuleError: 
		MsgBox("GetModuleNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
	End Sub
	
	Public Sub InsertObjectNames()
		
		Dim intNumForms As Short
		Err.Clear()
		On Error GoTo ListError
		' Each list is emptied before its Get routine, because those routines only add items. Each
		' Enable routine then counts the refilled list.
		Me.lstForms.Items.Clear()
		GetFormNames()
		EnableFrmButtons()
		Me.lstModules.Items.Clear()
		GetModuleNames()
		EnableModButtons()
		Me.lstObjects.Items.Clear()
		GetObjectNames()
		EnableObjButtons()
		Exit Sub
		
ListError: 
		' Error 9, subscript out of range, is passed over without a message, and any other error
		' is shown. In both cases Resume Next carries on, so a failure in one step does not stop
		' the remaining lists from being filled and enabled.
		If Err.Number <> 9 Then
			MsgBox("InsertObjectNames() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		End If
		Resume Next
	End Sub
	
	Public Sub GetReportNames()
		
		Dim docCurrent As DAO.Document
		Dim ctrCurrent As DAO.Container
		Dim strReportName As String
		Dim lstLstItem As System.Windows.Forms.ListViewItem
		Dim intNumReports As Short
		strReportName = ""
		intNumReports = 0
		' Reports use the same array layout as the other readers: slot 0 empty and a spare blank
		' slot at the end.
		ReDim mstrArrAcReports(1)
		
		' From here on, errors are passed over without any message, and execution continues with
		' the next statement.
		On Error Resume Next
		ctrCurrent = mdbsCurr.Containers("Reports")
		
		For	Each docCurrent In ctrCurrent.Documents
			strReportName = docCurrent.Name
			If Len(strReportName) = 0 Then Exit For
			' Reports get image index 2 in the list.
			lstLstItem = Me.lstReports.Items.Add(strReportName, 2)
			mstrArrAcReports(UBound(mstrArrAcReports)) = strReportName
			ReDim Preserve mstrArrAcReports(UBound(mstrArrAcReports) + 1)
		Next docCurrent
		intNumReports = UBound(mstrArrAcReports) - 1
		
		Me.lblReportTime.Text = "Total Reports:" & Str(intNumReports)
		Me.lblReportTime.Visible = True
		' The two cmdFindPath buttons are enabled only when at least one report was listed;
		' nothing here disables them when there are none.
		If intNumReports > 0 Then
			Me.cmdFindPath.Item(0).Enabled = True
			Me.cmdFindPath.Item(1).Enabled = True
		End If
		Exit Sub
		
		MsgBox("GetReportNames() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, "Access to Visual Basic .NET Object Converter (Eval)")
		Resume Next
	End Sub
End Class
