Partial Class frmObjectConverter
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObjectConverter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdConvertQry = New System.Windows.Forms.Button()
        Me.cmdAllQrys = New System.Windows.Forms.Button()
        Me.cmdAllForms = New System.Windows.Forms.Button()
        Me.cmdConvertFrm = New System.Windows.Forms.Button()
        Me.cmdObjProps = New System.Windows.Forms.Button()
        Me.cmdConvertRpt = New System.Windows.Forms.Button()
        Me.cmdAllReports = New System.Windows.Forms.Button()
        Me.cmdAllMacros = New System.Windows.Forms.Button()
        Me.cmdConvertMac = New System.Windows.Forms.Button()
        Me.cmdAllMods = New System.Windows.Forms.Button()
        Me.cmdConvertMod = New System.Windows.Forms.Button()
        Me.cmdAllObjs = New System.Windows.Forms.Button()
        Me.cmdConvertObj = New System.Windows.Forms.Button()
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.fraWin = New System.Windows.Forms.GroupBox()
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me._Toolbar1_Button1_ButtonMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button1_ButtonMenu8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button4 = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button5 = New System.Windows.Forms.ToolStripSeparator()
        Me._Toolbar1_Button6 = New System.Windows.Forms.ToolStripButton()
        Me._Toolbar1_Button7 = New System.Windows.Forms.ToolStripButton()
        Me.lblCurDb = New System.Windows.Forms.Label()
        Me.txtCurDir = New System.Windows.Forms.TextBox()
        Me.tabSelect = New System.Windows.Forms.TabControl()
        Me._tabSelect_TabPage0 = New System.Windows.Forms.TabPage()
        Me.LblQuerySel = New System.Windows.Forms.Label()
        Me.lblQueryTime = New System.Windows.Forms.Label()
        Me._ProgressBar1_0 = New System.Windows.Forms.ProgressBar()
        Me.lstQueries = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkMultiSel = New System.Windows.Forms.CheckBox()
        Me._tabSelect_TabPage1 = New System.Windows.Forms.TabPage()
        Me._ProgressBar1_1 = New System.Windows.Forms.ProgressBar()
        Me._fraConvert_0 = New System.Windows.Forms.GroupBox()
        Me._optContinuous_0 = New System.Windows.Forms.RadioButton()
        Me._optContinuous_1 = New System.Windows.Forms.RadioButton()
        Me.lstForms = New System.Windows.Forms.ListView()
        Me.lblFormTotal = New System.Windows.Forms.Label()
        Me.lblFormSel = New System.Windows.Forms.Label()
        Me._tabSelect_TabPage2 = New System.Windows.Forms.TabPage()
        Me._fraConvert_1 = New System.Windows.Forms.GroupBox()
        Me.optReportPreview = New System.Windows.Forms.RadioButton()
        Me.optReportPrint = New System.Windows.Forms.RadioButton()
        Me._ProgressBar1_2 = New System.Windows.Forms.ProgressBar()
        Me.lblReportSel = New System.Windows.Forms.Label()
        Me.lblReportTime = New System.Windows.Forms.Label()
        Me.lstReports = New System.Windows.Forms.ListView()
        Me._tabSelect_TabPage3 = New System.Windows.Forms.TabPage()
        Me.lstMacros = New System.Windows.Forms.ListView()
        Me._ProgressBar1_3 = New System.Windows.Forms.ProgressBar()
        Me.lblMacroTime = New System.Windows.Forms.Label()
        Me.LblMacroSel = New System.Windows.Forms.Label()
        Me._tabSelect_TabPage4 = New System.Windows.Forms.TabPage()
        Me.lstModules = New System.Windows.Forms.ListView()
        Me._ProgressBar1_4 = New System.Windows.Forms.ProgressBar()
        Me.lblModuleTime = New System.Windows.Forms.Label()
        Me.LblModSel = New System.Windows.Forms.Label()
        Me._tabSelect_TabPage5 = New System.Windows.Forms.TabPage()
        Me.cboFormNames = New System.Windows.Forms.ComboBox()
        Me.lstObjects = New System.Windows.Forms.ListView()
        Me._ProgressBar1_5 = New System.Windows.Forms.ProgressBar()
        Me.lblObjectTime = New System.Windows.Forms.Label()
        Me.LblObjSel = New System.Windows.Forms.Label()
        Me.lblSelectVBStartupForm = New System.Windows.Forms.Label()
        Me._tabSelect_TabPage6 = New System.Windows.Forms.TabPage()
        Me.lblCurrentPage = New System.Windows.Forms.Label()
        Me.lblLastPage = New System.Windows.Forms.Label()
        Me._lblInfo_0 = New System.Windows.Forms.Label()
        Me._lblInfo_1 = New System.Windows.Forms.Label()
        Me._lblInfo_2 = New System.Windows.Forms.Label()
        Me._lblInfo_3 = New System.Windows.Forms.Label()
        Me._lblInfo_4 = New System.Windows.Forms.Label()
        Me._lblInfo_5 = New System.Windows.Forms.Label()
        Me._lblInfo_6 = New System.Windows.Forms.Label()
        Me.lblAnyObject = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.lblConverting = New System.Windows.Forms.Label()
        Me.lblSaveIn = New System.Windows.Forms.Label()
        Me.lblOpenMDB = New System.Windows.Forms.Label()
        Me.lblPct = New System.Windows.Forms.Label()
        Me.CmnOpenDlg = New System.Windows.Forms.OpenFileDialog()
        Me.ProgressBar1 = New Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray(Me.components)
        Me.cmdFindPath = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.fraConvert = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.lblFindPath = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblInfo = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.optContinuous = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optMultiPage = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.opnFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.optReportAction = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.hlpVboc = New System.Windows.Forms.HelpProvider()
        Me.fraWin.SuspendLayout()
        Me.Toolbar1.SuspendLayout()
        Me.tabSelect.SuspendLayout()
        Me._tabSelect_TabPage0.SuspendLayout()
        Me._tabSelect_TabPage1.SuspendLayout()
        Me._fraConvert_0.SuspendLayout()
        Me._tabSelect_TabPage2.SuspendLayout()
        Me._fraConvert_1.SuspendLayout()
        Me._tabSelect_TabPage3.SuspendLayout()
        Me._tabSelect_TabPage4.SuspendLayout()
        Me._tabSelect_TabPage5.SuspendLayout()
        Me._tabSelect_TabPage6.SuspendLayout()
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFindPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fraConvert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFindPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optContinuous, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMultiPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdBrowse, "590")
        Me.hlpVboc.SetHelpNavigator(Me.cmdBrowse, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdBrowse.Location = New System.Drawing.Point(659, 82)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdBrowse, True)
        Me.cmdBrowse.Size = New System.Drawing.Size(33, 21)
        Me.cmdBrowse.TabIndex = 4
        Me.cmdBrowse.Text = "..."
        Me.ToolTip1.SetToolTip(Me.cmdBrowse, "Browse Folders")
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'cmdOpen
        '
        Me.cmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpen.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdOpen, "90")
        Me.hlpVboc.SetHelpNavigator(Me.cmdOpen, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdOpen.ImageIndex = 7
        Me.cmdOpen.ImageList = Me.ImageList3
        Me.cmdOpen.Location = New System.Drawing.Point(659, 56)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdOpen, True)
        Me.cmdOpen.Size = New System.Drawing.Size(33, 21)
        Me.cmdOpen.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdOpen, "Open Access Database")
        Me.cmdOpen.UseVisualStyleBackColor = False
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "Queries.bmp")
        Me.ImageList3.Images.SetKeyName(1, "Forms.bmp")
        Me.ImageList3.Images.SetKeyName(2, "Reports.bmp")
        Me.ImageList3.Images.SetKeyName(3, "Macro.bmp")
        Me.ImageList3.Images.SetKeyName(4, "module.bmp")
        Me.ImageList3.Images.SetKeyName(5, "VbProject.bmp")
        Me.ImageList3.Images.SetKeyName(6, "howto.bmp")
        Me.ImageList3.Images.SetKeyName(7, "opendb.bmp")
        '
        'cmdConvertQry
        '
        Me.cmdConvertQry.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertQry.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertQry.Enabled = False
        Me.cmdConvertQry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertQry, "450")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertQry, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertQry.Image = Global.VBObjectConverter.My.Resources.Resources.query
        Me.cmdConvertQry.Location = New System.Drawing.Point(636, 76)
        Me.cmdConvertQry.Name = "cmdConvertQry"
        Me.cmdConvertQry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertQry, True)
        Me.cmdConvertQry.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertQry.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.cmdConvertQry, "Convert Selected Queries")
        Me.cmdConvertQry.UseVisualStyleBackColor = False
        '
        'cmdAllQrys
        '
        Me.cmdAllQrys.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllQrys.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllQrys.Enabled = False
        Me.cmdAllQrys.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdAllQrys, "380")
        Me.hlpVboc.SetHelpNavigator(Me.cmdAllQrys, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdAllQrys.Image = Global.VBObjectConverter.My.Resources.Resources.allqueries
        Me.cmdAllQrys.Location = New System.Drawing.Point(636, 108)
        Me.cmdAllQrys.Name = "cmdAllQrys"
        Me.cmdAllQrys.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdAllQrys, True)
        Me.cmdAllQrys.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllQrys.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.cmdAllQrys, "Convert All Queries")
        Me.cmdAllQrys.UseVisualStyleBackColor = False
        '
        'cmdAllForms
        '
        Me.cmdAllForms.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllForms.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllForms.Enabled = False
        Me.cmdAllForms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdAllForms, "350")
        Me.hlpVboc.SetHelpNavigator(Me.cmdAllForms, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdAllForms.Image = Global.VBObjectConverter.My.Resources.Resources.allforms
        Me.cmdAllForms.Location = New System.Drawing.Point(635, 128)
        Me.cmdAllForms.Name = "cmdAllForms"
        Me.cmdAllForms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdAllForms, True)
        Me.cmdAllForms.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllForms.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.cmdAllForms, "Convert All Forms")
        Me.cmdAllForms.UseVisualStyleBackColor = False
        '
        'cmdConvertFrm
        '
        Me.cmdConvertFrm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertFrm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertFrm.Enabled = False
        Me.cmdConvertFrm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertFrm, "410")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertFrm, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertFrm.Image = Global.VBObjectConverter.My.Resources.Resources.Forms
        Me.cmdConvertFrm.Location = New System.Drawing.Point(635, 96)
        Me.cmdConvertFrm.Name = "cmdConvertFrm"
        Me.cmdConvertFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertFrm, True)
        Me.cmdConvertFrm.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertFrm.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cmdConvertFrm, "Convert Selected Forms")
        Me.cmdConvertFrm.UseVisualStyleBackColor = False
        '
        'cmdObjProps
        '
        Me.cmdObjProps.BackColor = System.Drawing.SystemColors.Control
        Me.cmdObjProps.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdObjProps.Enabled = False
        Me.cmdObjProps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdObjProps.Image = Global.VBObjectConverter.My.Resources.Resources.previewform
        Me.cmdObjProps.Location = New System.Drawing.Point(635, 168)
        Me.cmdObjProps.Name = "cmdObjProps"
        Me.cmdObjProps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdObjProps.Size = New System.Drawing.Size(33, 25)
        Me.cmdObjProps.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cmdObjProps, "Preview Form")
        Me.cmdObjProps.UseVisualStyleBackColor = False
        '
        'cmdConvertRpt
        '
        Me.cmdConvertRpt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertRpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertRpt.Enabled = False
        Me.cmdConvertRpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertRpt, "460")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertRpt, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertRpt.Image = Global.VBObjectConverter.My.Resources.Resources.Reports
        Me.cmdConvertRpt.Location = New System.Drawing.Point(635, 101)
        Me.cmdConvertRpt.Name = "cmdConvertRpt"
        Me.cmdConvertRpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertRpt, True)
        Me.cmdConvertRpt.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertRpt.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.cmdConvertRpt, "Convert Selected Reports")
        Me.cmdConvertRpt.UseVisualStyleBackColor = False
        '
        'cmdAllReports
        '
        Me.cmdAllReports.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllReports.Enabled = False
        Me.cmdAllReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllReports.Image = Global.VBObjectConverter.My.Resources.Resources.allreports
        Me.cmdAllReports.Location = New System.Drawing.Point(635, 133)
        Me.cmdAllReports.Name = "cmdAllReports"
        Me.cmdAllReports.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllReports.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllReports.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.cmdAllReports, "Convert All Reports")
        Me.cmdAllReports.UseVisualStyleBackColor = False
        Me.cmdAllReports.Visible = False
        '
        'cmdAllMacros
        '
        Me.cmdAllMacros.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllMacros.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllMacros.Enabled = False
        Me.cmdAllMacros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllMacros.Image = Global.VBObjectConverter.My.Resources.Resources.allmacros
        Me.cmdAllMacros.Location = New System.Drawing.Point(636, 84)
        Me.cmdAllMacros.Name = "cmdAllMacros"
        Me.cmdAllMacros.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllMacros.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllMacros.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.cmdAllMacros, "Convert All Macros")
        Me.cmdAllMacros.UseVisualStyleBackColor = False
        Me.cmdAllMacros.Visible = False
        '
        'cmdConvertMac
        '
        Me.cmdConvertMac.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertMac.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertMac.Enabled = False
        Me.cmdConvertMac.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertMac, "420")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertMac, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertMac.Image = Global.VBObjectConverter.My.Resources.Resources.Macro
        Me.cmdConvertMac.Location = New System.Drawing.Point(636, 52)
        Me.cmdConvertMac.Name = "cmdConvertMac"
        Me.cmdConvertMac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertMac, True)
        Me.cmdConvertMac.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertMac.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.cmdConvertMac, "Convert Selected Macros")
        Me.cmdConvertMac.UseVisualStyleBackColor = False
        '
        'cmdAllMods
        '
        Me.cmdAllMods.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllMods.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllMods.Enabled = False
        Me.cmdAllMods.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdAllMods, "370")
        Me.hlpVboc.SetHelpNavigator(Me.cmdAllMods, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdAllMods.Image = Global.VBObjectConverter.My.Resources.Resources.allmodules
        Me.cmdAllMods.Location = New System.Drawing.Point(635, 85)
        Me.cmdAllMods.Name = "cmdAllMods"
        Me.cmdAllMods.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdAllMods, True)
        Me.cmdAllMods.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllMods.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.cmdAllMods, "Convert All Modules")
        Me.cmdAllMods.UseVisualStyleBackColor = False
        '
        'cmdConvertMod
        '
        Me.cmdConvertMod.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertMod.Enabled = False
        Me.cmdConvertMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertMod, "430")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertMod, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertMod.Image = Global.VBObjectConverter.My.Resources.Resources._module
        Me.cmdConvertMod.Location = New System.Drawing.Point(635, 53)
        Me.cmdConvertMod.Name = "cmdConvertMod"
        Me.cmdConvertMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertMod, True)
        Me.cmdConvertMod.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertMod.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.cmdConvertMod, "Convert Selected Modules")
        Me.cmdConvertMod.UseVisualStyleBackColor = False
        '
        'cmdAllObjs
        '
        Me.cmdAllObjs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAllObjs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllObjs.Enabled = False
        Me.cmdAllObjs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdAllObjs, "600")
        Me.hlpVboc.SetHelpNavigator(Me.cmdAllObjs, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdAllObjs.Image = Global.VBObjectConverter.My.Resources.Resources.createproject
        Me.cmdAllObjs.Location = New System.Drawing.Point(634, 113)
        Me.cmdAllObjs.Name = "cmdAllObjs"
        Me.cmdAllObjs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdAllObjs, True)
        Me.cmdAllObjs.Size = New System.Drawing.Size(33, 25)
        Me.cmdAllObjs.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.cmdAllObjs, "Convert All Objects")
        Me.cmdAllObjs.UseVisualStyleBackColor = False
        '
        'cmdConvertObj
        '
        Me.cmdConvertObj.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvertObj.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvertObj.Enabled = False
        Me.cmdConvertObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.cmdConvertObj, "440")
        Me.hlpVboc.SetHelpNavigator(Me.cmdConvertObj, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdConvertObj.Image = Global.VBObjectConverter.My.Resources.Resources.convertobject
        Me.cmdConvertObj.Location = New System.Drawing.Point(634, 81)
        Me.cmdConvertObj.Name = "cmdConvertObj"
        Me.cmdConvertObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cmdConvertObj, True)
        Me.cmdConvertObj.Size = New System.Drawing.Size(33, 25)
        Me.cmdConvertObj.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.cmdConvertObj, "Convert Selected Object")
        Me.cmdConvertObj.UseVisualStyleBackColor = False
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrev.Location = New System.Drawing.Point(551, 33)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrev.Size = New System.Drawing.Size(55, 25)
        Me.cmdPrev.TabIndex = 59
        Me.cmdPrev.Text = "< &Prev"
        Me.ToolTip1.SetToolTip(Me.cmdPrev, "View Previous Topic")
        Me.cmdPrev.UseVisualStyleBackColor = False
        '
        'cmdNext
        '
        Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNext.Enabled = False
        Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNext.Location = New System.Drawing.Point(607, 33)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNext.Size = New System.Drawing.Size(56, 25)
        Me.cmdNext.TabIndex = 60
        Me.cmdNext.Text = "&Next >"
        Me.ToolTip1.SetToolTip(Me.cmdNext, "View Next Topic")
        Me.cmdNext.UseVisualStyleBackColor = False
        '
        'fraWin
        '
        Me.fraWin.BackColor = System.Drawing.SystemColors.Control
        Me.fraWin.Controls.Add(Me.Toolbar1)
        Me.fraWin.Controls.Add(Me.lblCurDb)
        Me.fraWin.Controls.Add(Me.cmdBrowse)
        Me.fraWin.Controls.Add(Me.txtCurDir)
        Me.fraWin.Controls.Add(Me.cmdOpen)
        Me.fraWin.Controls.Add(Me.tabSelect)
        Me.fraWin.Controls.Add(Me.lblPercent)
        Me.fraWin.Controls.Add(Me.lblConverting)
        Me.fraWin.Controls.Add(Me.lblSaveIn)
        Me.fraWin.Controls.Add(Me.lblOpenMDB)
        Me.fraWin.Controls.Add(Me.lblPct)
        Me.fraWin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraWin.Location = New System.Drawing.Point(0, 0)
        Me.fraWin.Name = "fraWin"
        Me.fraWin.Padding = New System.Windows.Forms.Padding(0)
        Me.fraWin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraWin.Size = New System.Drawing.Size(707, 538)
        Me.fraWin.TabIndex = 0
        Me.fraWin.TabStop = False
        '
        'Toolbar1
        '
        Me.hlpVboc.SetHelpKeyword(Me.Toolbar1, "90")
        Me.hlpVboc.SetHelpNavigator(Me.Toolbar1, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Toolbar1.ImageList = Me.ImageList2
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3, Me._Toolbar1_Button4, Me._Toolbar1_Button5, Me._Toolbar1_Button6, Me._Toolbar1_Button7})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 13)
        Me.Toolbar1.Name = "Toolbar1"
        Me.hlpVboc.SetShowHelp(Me.Toolbar1, True)
        Me.Toolbar1.Size = New System.Drawing.Size(707, 34)
        Me.Toolbar1.TabIndex = 59
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "OpenView.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Register.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Order.bmp")
        Me.ImageList2.Images.SetKeyName(3, "Support.bmp")
        Me.ImageList2.Images.SetKeyName(4, "Help.bmp")
        Me.ImageList2.Images.SetKeyName(5, "Exit.bmp")
        '
        '_Toolbar1_Button1
        '
        Me._Toolbar1_Button1.AutoSize = False
        Me._Toolbar1_Button1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1_ButtonMenu1, Me._Toolbar1_Button1_ButtonMenu2, Me._Toolbar1_Button1_ButtonMenu3, Me._Toolbar1_Button1_ButtonMenu4, Me._Toolbar1_Button1_ButtonMenu5, Me._Toolbar1_Button1_ButtonMenu6, Me._Toolbar1_Button1_ButtonMenu7, Me._Toolbar1_Button1_ButtonMenu8})
        Me._Toolbar1_Button1.ImageIndex = 0
        Me._Toolbar1_Button1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button1.Name = "_Toolbar1_Button1"
        Me._Toolbar1_Button1.Size = New System.Drawing.Size(85, 31)
        Me._Toolbar1_Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button1.ToolTipText = "Open Access Database"
        '
        '_Toolbar1_Button1_ButtonMenu1
        '
        Me._Toolbar1_Button1_ButtonMenu1.Image = Global.VBObjectConverter.My.Resources.Resources.opendb
        Me._Toolbar1_Button1_ButtonMenu1.Name = "_Toolbar1_Button1_ButtonMenu1"
        Me._Toolbar1_Button1_ButtonMenu1.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu1.Text = "Open Access DB"
        '
        '_Toolbar1_Button1_ButtonMenu2
        '
        Me._Toolbar1_Button1_ButtonMenu2.Image = Global.VBObjectConverter.My.Resources.Resources.query
        Me._Toolbar1_Button1_ButtonMenu2.Name = "_Toolbar1_Button1_ButtonMenu2"
        Me._Toolbar1_Button1_ButtonMenu2.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu2.Text = "Queries"
        '
        '_Toolbar1_Button1_ButtonMenu3
        '
        Me._Toolbar1_Button1_ButtonMenu3.Image = Global.VBObjectConverter.My.Resources.Resources.Forms
        Me._Toolbar1_Button1_ButtonMenu3.Name = "_Toolbar1_Button1_ButtonMenu3"
        Me._Toolbar1_Button1_ButtonMenu3.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu3.Text = "Forms"
        '
        '_Toolbar1_Button1_ButtonMenu4
        '
        Me._Toolbar1_Button1_ButtonMenu4.Image = Global.VBObjectConverter.My.Resources.Resources.Reports
        Me._Toolbar1_Button1_ButtonMenu4.Name = "_Toolbar1_Button1_ButtonMenu4"
        Me._Toolbar1_Button1_ButtonMenu4.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu4.Text = "Reports"
        '
        '_Toolbar1_Button1_ButtonMenu5
        '
        Me._Toolbar1_Button1_ButtonMenu5.Image = Global.VBObjectConverter.My.Resources.Resources.Macro
        Me._Toolbar1_Button1_ButtonMenu5.Name = "_Toolbar1_Button1_ButtonMenu5"
        Me._Toolbar1_Button1_ButtonMenu5.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu5.Text = "Macros"
        '
        '_Toolbar1_Button1_ButtonMenu6
        '
        Me._Toolbar1_Button1_ButtonMenu6.Image = Global.VBObjectConverter.My.Resources.Resources._module
        Me._Toolbar1_Button1_ButtonMenu6.Name = "_Toolbar1_Button1_ButtonMenu6"
        Me._Toolbar1_Button1_ButtonMenu6.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu6.Text = "Modules"
        '
        '_Toolbar1_Button1_ButtonMenu7
        '
        Me._Toolbar1_Button1_ButtonMenu7.Image = Global.VBObjectConverter.My.Resources.Resources.VbProject
        Me._Toolbar1_Button1_ButtonMenu7.Name = "_Toolbar1_Button1_ButtonMenu7"
        Me._Toolbar1_Button1_ButtonMenu7.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu7.Text = "VB Project"
        '
        '_Toolbar1_Button1_ButtonMenu8
        '
        Me._Toolbar1_Button1_ButtonMenu8.Image = Global.VBObjectConverter.My.Resources.Resources.howto
        Me._Toolbar1_Button1_ButtonMenu8.Name = "_Toolbar1_Button1_ButtonMenu8"
        Me._Toolbar1_Button1_ButtonMenu8.Size = New System.Drawing.Size(152, 22)
        Me._Toolbar1_Button1_ButtonMenu8.Text = "How To"
        '
        '_Toolbar1_Button2
        '
        Me._Toolbar1_Button2.AutoSize = False
        Me._Toolbar1_Button2.ImageIndex = 1
        Me._Toolbar1_Button2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button2.Name = "_Toolbar1_Button2"
        Me._Toolbar1_Button2.Size = New System.Drawing.Size(72, 31)
        Me._Toolbar1_Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button2.ToolTipText = "Registering Object Converter"
        '
        '_Toolbar1_Button3
        '
        Me._Toolbar1_Button3.AutoSize = False
        Me._Toolbar1_Button3.ImageIndex = 2
        Me._Toolbar1_Button3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Size = New System.Drawing.Size(72, 31)
        Me._Toolbar1_Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button3.ToolTipText = "Secure Online Orders"
        '
        '_Toolbar1_Button4
        '
        Me._Toolbar1_Button4.AutoSize = False
        Me._Toolbar1_Button4.ImageIndex = 3
        Me._Toolbar1_Button4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button4.Name = "_Toolbar1_Button4"
        Me._Toolbar1_Button4.Size = New System.Drawing.Size(72, 31)
        Me._Toolbar1_Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button4.ToolTipText = "Object Converter Support"
        '
        '_Toolbar1_Button5
        '
        Me._Toolbar1_Button5.AutoSize = False
        Me._Toolbar1_Button5.Name = "_Toolbar1_Button5"
        Me._Toolbar1_Button5.Size = New System.Drawing.Size(72, 31)
        '
        '_Toolbar1_Button6
        '
        Me._Toolbar1_Button6.AutoSize = False
        Me._Toolbar1_Button6.ImageIndex = 4
        Me._Toolbar1_Button6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button6.Name = "_Toolbar1_Button6"
        Me._Toolbar1_Button6.Size = New System.Drawing.Size(72, 31)
        Me._Toolbar1_Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button6.ToolTipText = "Object Converter Help"
        '
        '_Toolbar1_Button7
        '
        Me._Toolbar1_Button7.AutoSize = False
        Me._Toolbar1_Button7.ImageIndex = 5
        Me._Toolbar1_Button7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button7.Name = "_Toolbar1_Button7"
        Me._Toolbar1_Button7.Size = New System.Drawing.Size(72, 31)
        Me._Toolbar1_Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button7.ToolTipText = "Exit Object Converter"
        '
        'lblCurDb
        '
        Me.lblCurDb.BackColor = System.Drawing.Color.Transparent
        Me.lblCurDb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurDb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurDb.Location = New System.Drawing.Point(76, 107)
        Me.lblCurDb.Name = "lblCurDb"
        Me.lblCurDb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurDb.Size = New System.Drawing.Size(573, 16)
        Me.lblCurDb.TabIndex = 56
        '
        'txtCurDir
        '
        Me.txtCurDir.AcceptsReturn = True
        Me.txtCurDir.BackColor = System.Drawing.Color.White
        Me.txtCurDir.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCurDir.ForeColor = System.Drawing.Color.Black
        Me.txtCurDir.Location = New System.Drawing.Point(76, 83)
        Me.txtCurDir.MaxLength = 0
        Me.txtCurDir.Name = "txtCurDir"
        Me.txtCurDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCurDir.Size = New System.Drawing.Size(573, 20)
        Me.txtCurDir.TabIndex = 3
        '
        'tabSelect
        '
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage0)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage1)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage2)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage3)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage4)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage5)
        Me.tabSelect.Controls.Add(Me._tabSelect_TabPage6)
        Me.tabSelect.Enabled = False
        Me.tabSelect.ForeColor = System.Drawing.Color.Blue
        Me.hlpVboc.SetHelpKeyword(Me.tabSelect, "580")
        Me.hlpVboc.SetHelpNavigator(Me.tabSelect, System.Windows.Forms.HelpNavigator.TopicId)
        Me.tabSelect.ImageList = Me.ImageList3
        Me.tabSelect.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabSelect.Location = New System.Drawing.Point(6, 131)
        Me.tabSelect.Name = "tabSelect"
        Me.tabSelect.SelectedIndex = 0
        Me.hlpVboc.SetShowHelp(Me.tabSelect, True)
        Me.tabSelect.Size = New System.Drawing.Size(698, 404)
        Me.tabSelect.TabIndex = 5
        '
        '_tabSelect_TabPage0
        '
        Me._tabSelect_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage0.Controls.Add(Me.LblQuerySel)
        Me._tabSelect_TabPage0.Controls.Add(Me.lblQueryTime)
        Me._tabSelect_TabPage0.Controls.Add(Me._ProgressBar1_0)
        Me._tabSelect_TabPage0.Controls.Add(Me.lstQueries)
        Me._tabSelect_TabPage0.Controls.Add(Me.cmdConvertQry)
        Me._tabSelect_TabPage0.Controls.Add(Me.cmdAllQrys)
        Me._tabSelect_TabPage0.Controls.Add(Me.chkMultiSel)
        Me._tabSelect_TabPage0.ImageIndex = 0
        Me._tabSelect_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage0.Name = "_tabSelect_TabPage0"
        Me._tabSelect_TabPage0.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage0.TabIndex = 0
        Me._tabSelect_TabPage0.Text = " Queries"
        '
        'LblQuerySel
        '
        Me.LblQuerySel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblQuerySel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblQuerySel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblQuerySel.ForeColor = System.Drawing.Color.White
        Me.LblQuerySel.Location = New System.Drawing.Point(30, 56)
        Me.LblQuerySel.Name = "LblQuerySel"
        Me.LblQuerySel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblQuerySel.Size = New System.Drawing.Size(585, 21)
        Me.LblQuerySel.TabIndex = 40
        Me.LblQuerySel.Text = "Select Query to Convert"
        Me.LblQuerySel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblQueryTime
        '
        Me.lblQueryTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblQueryTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQueryTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQueryTime.ForeColor = System.Drawing.Color.White
        Me.lblQueryTime.Location = New System.Drawing.Point(30, 304)
        Me.lblQueryTime.Name = "lblQueryTime"
        Me.lblQueryTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQueryTime.Size = New System.Drawing.Size(585, 21)
        Me.lblQueryTime.TabIndex = 41
        Me.lblQueryTime.Text = "Total Queries: 0"
        Me.lblQueryTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_ProgressBar1_0
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_0, CType(0, Short))
        Me._ProgressBar1_0.Location = New System.Drawing.Point(30, 328)
        Me._ProgressBar1_0.Name = "_ProgressBar1_0"
        Me._ProgressBar1_0.Size = New System.Drawing.Size(587, 17)
        Me._ProgressBar1_0.TabIndex = 72
        Me._ProgressBar1_0.Visible = False
        '
        'lstQueries
        '
        Me.lstQueries.BackColor = System.Drawing.Color.White
        Me.lstQueries.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstQueries, "520")
        Me.hlpVboc.SetHelpNavigator(Me.lstQueries, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstQueries.LabelEdit = True
        Me.lstQueries.LargeImageList = Me.ImageList1
        Me.lstQueries.Location = New System.Drawing.Point(30, 76)
        Me.lstQueries.Name = "lstQueries"
        Me.hlpVboc.SetShowHelp(Me.lstQueries, True)
        Me.lstQueries.Size = New System.Drawing.Size(585, 229)
        Me.lstQueries.SmallImageList = Me.ImageList1
        Me.lstQueries.TabIndex = 32
        Me.lstQueries.UseCompatibleStateImageBehavior = False
        Me.lstQueries.View = System.Windows.Forms.View.List
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "SmallQueries.bmp")
        Me.ImageList1.Images.SetKeyName(1, "SmallForms.bmp")
        Me.ImageList1.Images.SetKeyName(2, "SmallReports.bmp")
        Me.ImageList1.Images.SetKeyName(3, "SmallMacros.bmp")
        Me.ImageList1.Images.SetKeyName(4, "SmallModules.bmp")
        '
        'chkMultiSel
        '
        Me.chkMultiSel.BackColor = System.Drawing.SystemColors.Control
        Me.chkMultiSel.Checked = True
        Me.chkMultiSel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMultiSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMultiSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMultiSel.Location = New System.Drawing.Point(30, 24)
        Me.chkMultiSel.Name = "chkMultiSel"
        Me.chkMultiSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMultiSel.Size = New System.Drawing.Size(451, 17)
        Me.chkMultiSel.TabIndex = 16
        Me.chkMultiSel.Text = "Convert multiple Query selections into a single Visual Basic Module (.vb) file"
        Me.chkMultiSel.UseVisualStyleBackColor = False
        '
        '_tabSelect_TabPage1
        '
        Me._tabSelect_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage1.Controls.Add(Me._ProgressBar1_1)
        Me._tabSelect_TabPage1.Controls.Add(Me._fraConvert_0)
        Me._tabSelect_TabPage1.Controls.Add(Me.cmdAllForms)
        Me._tabSelect_TabPage1.Controls.Add(Me.cmdConvertFrm)
        Me._tabSelect_TabPage1.Controls.Add(Me.cmdObjProps)
        Me._tabSelect_TabPage1.Controls.Add(Me.lstForms)
        Me._tabSelect_TabPage1.Controls.Add(Me.lblFormTotal)
        Me._tabSelect_TabPage1.Controls.Add(Me.lblFormSel)
        Me._tabSelect_TabPage1.ImageIndex = 1
        Me._tabSelect_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage1.Name = "_tabSelect_TabPage1"
        Me._tabSelect_TabPage1.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage1.TabIndex = 1
        Me._tabSelect_TabPage1.Text = " Forms"
        '
        '_ProgressBar1_1
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_1, CType(1, Short))
        Me._ProgressBar1_1.Location = New System.Drawing.Point(30, 332)
        Me._ProgressBar1_1.Name = "_ProgressBar1_1"
        Me._ProgressBar1_1.Size = New System.Drawing.Size(585, 17)
        Me._ProgressBar1_1.TabIndex = 73
        Me._ProgressBar1_1.Visible = False
        '
        '_fraConvert_0
        '
        Me._fraConvert_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraConvert_0.Controls.Add(Me._optContinuous_0)
        Me._fraConvert_0.Controls.Add(Me._optContinuous_1)
        Me._fraConvert_0.ForeColor = System.Drawing.Color.Blue
        Me.hlpVboc.SetHelpKeyword(Me._fraConvert_0, "710")
        Me.hlpVboc.SetHelpNavigator(Me._fraConvert_0, System.Windows.Forms.HelpNavigator.TopicId)
        Me.fraConvert.SetIndex(Me._fraConvert_0, CType(0, Short))
        Me._fraConvert_0.Location = New System.Drawing.Point(30, 28)
        Me._fraConvert_0.Name = "_fraConvert_0"
        Me._fraConvert_0.Padding = New System.Windows.Forms.Padding(0)
        Me._fraConvert_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me._fraConvert_0, True)
        Me._fraConvert_0.Size = New System.Drawing.Size(585, 41)
        Me._fraConvert_0.TabIndex = 34
        Me._fraConvert_0.TabStop = False
        Me._fraConvert_0.Text = "Convert Continuous Forms/Subforms to"
        '
        '_optContinuous_0
        '
        Me._optContinuous_0.BackColor = System.Drawing.SystemColors.Control
        Me._optContinuous_0.Checked = True
        Me._optContinuous_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optContinuous_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me._optContinuous_0, "710")
        Me.hlpVboc.SetHelpNavigator(Me._optContinuous_0, System.Windows.Forms.HelpNavigator.TopicId)
        Me.optContinuous.SetIndex(Me._optContinuous_0, CType(0, Short))
        Me._optContinuous_0.Location = New System.Drawing.Point(16, 16)
        Me._optContinuous_0.Name = "_optContinuous_0"
        Me._optContinuous_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me._optContinuous_0, True)
        Me._optContinuous_0.Size = New System.Drawing.Size(147, 21)
        Me._optContinuous_0.TabIndex = 36
        Me._optContinuous_0.TabStop = True
        Me._optContinuous_0.Text = "DataGrid Control"
        Me._optContinuous_0.UseVisualStyleBackColor = False
        '
        '_optContinuous_1
        '
        Me._optContinuous_1.BackColor = System.Drawing.SystemColors.Control
        Me._optContinuous_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optContinuous_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me._optContinuous_1, "710")
        Me.hlpVboc.SetHelpNavigator(Me._optContinuous_1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.optContinuous.SetIndex(Me._optContinuous_1, CType(1, Short))
        Me._optContinuous_1.Location = New System.Drawing.Point(446, 16)
        Me._optContinuous_1.Name = "_optContinuous_1"
        Me._optContinuous_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me._optContinuous_1, True)
        Me._optContinuous_1.Size = New System.Drawing.Size(136, 21)
        Me._optContinuous_1.TabIndex = 35
        Me._optContinuous_1.TabStop = True
        Me._optContinuous_1.Text = "DataRepeater Control"
        Me._optContinuous_1.UseVisualStyleBackColor = False
        '
        'lstForms
        '
        Me.lstForms.BackColor = System.Drawing.Color.White
        Me.lstForms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstForms, "480")
        Me.hlpVboc.SetHelpNavigator(Me.lstForms, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstForms.LabelEdit = True
        Me.lstForms.LargeImageList = Me.ImageList1
        Me.lstForms.Location = New System.Drawing.Point(30, 96)
        Me.lstForms.Name = "lstForms"
        Me.hlpVboc.SetShowHelp(Me.lstForms, True)
        Me.lstForms.Size = New System.Drawing.Size(585, 213)
        Me.lstForms.SmallImageList = Me.ImageList1
        Me.lstForms.TabIndex = 15
        Me.lstForms.UseCompatibleStateImageBehavior = False
        Me.lstForms.View = System.Windows.Forms.View.List
        '
        'lblFormTotal
        '
        Me.lblFormTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblFormTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFormTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormTotal.ForeColor = System.Drawing.Color.White
        Me.lblFormTotal.Location = New System.Drawing.Point(30, 308)
        Me.lblFormTotal.Name = "lblFormTotal"
        Me.lblFormTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormTotal.Size = New System.Drawing.Size(585, 21)
        Me.lblFormTotal.TabIndex = 43
        Me.lblFormTotal.Text = "Total Forms: 0"
        Me.lblFormTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFormSel
        '
        Me.lblFormSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblFormSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFormSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormSel.ForeColor = System.Drawing.Color.White
        Me.lblFormSel.Location = New System.Drawing.Point(30, 76)
        Me.lblFormSel.Name = "lblFormSel"
        Me.lblFormSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormSel.Size = New System.Drawing.Size(585, 21)
        Me.lblFormSel.TabIndex = 42
        Me.lblFormSel.Text = "Select Form to Convert"
        Me.lblFormSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_tabSelect_TabPage2
        '
        Me._tabSelect_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage2.Controls.Add(Me._fraConvert_1)
        Me._tabSelect_TabPage2.Controls.Add(Me._ProgressBar1_2)
        Me._tabSelect_TabPage2.Controls.Add(Me.lblReportSel)
        Me._tabSelect_TabPage2.Controls.Add(Me.lblReportTime)
        Me._tabSelect_TabPage2.Controls.Add(Me.lstReports)
        Me._tabSelect_TabPage2.Controls.Add(Me.cmdConvertRpt)
        Me._tabSelect_TabPage2.Controls.Add(Me.cmdAllReports)
        Me._tabSelect_TabPage2.ImageIndex = 2
        Me._tabSelect_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage2.Name = "_tabSelect_TabPage2"
        Me._tabSelect_TabPage2.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage2.TabIndex = 2
        Me._tabSelect_TabPage2.Text = " Reports"
        '
        '_fraConvert_1
        '
        Me._fraConvert_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraConvert_1.Controls.Add(Me.optReportPreview)
        Me._fraConvert_1.Controls.Add(Me.optReportPrint)
        Me._fraConvert_1.ForeColor = System.Drawing.Color.Blue
        Me._fraConvert_1.Location = New System.Drawing.Point(30, 32)
        Me._fraConvert_1.Name = "_fraConvert_1"
        Me._fraConvert_1.Padding = New System.Windows.Forms.Padding(0)
        Me._fraConvert_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._fraConvert_1.Size = New System.Drawing.Size(585, 48)
        Me._fraConvert_1.TabIndex = 75
        Me._fraConvert_1.TabStop = False
        Me._fraConvert_1.Text = "Report Action"
        '
        'optReportPreview
        '
        Me.optReportPreview.BackColor = System.Drawing.SystemColors.Control
        Me.optReportPreview.Checked = True
        Me.optReportPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportPreview.Location = New System.Drawing.Point(16, 17)
        Me.optReportPreview.Name = "optReportPreview"
        Me.optReportPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportPreview.Size = New System.Drawing.Size(120, 21)
        Me.optReportPreview.TabIndex = 36
        Me.optReportPreview.TabStop = True
        Me.optReportPreview.Text = "Preview"
        Me.optReportPreview.UseVisualStyleBackColor = False
        '
        'optReportPrint
        '
        Me.optReportPrint.BackColor = System.Drawing.SystemColors.Control
        Me.optReportPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportPrint.Location = New System.Drawing.Point(461, 17)
        Me.optReportPrint.Name = "optReportPrint"
        Me.optReportPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportPrint.Size = New System.Drawing.Size(112, 21)
        Me.optReportPrint.TabIndex = 35
        Me.optReportPrint.TabStop = True
        Me.optReportPrint.Text = "Print"
        Me.optReportPrint.UseVisualStyleBackColor = False
        '
        '_ProgressBar1_2
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_2, CType(2, Short))
        Me._ProgressBar1_2.Location = New System.Drawing.Point(30, 335)
        Me._ProgressBar1_2.Name = "_ProgressBar1_2"
        Me._ProgressBar1_2.Size = New System.Drawing.Size(585, 17)
        Me._ProgressBar1_2.TabIndex = 74
        Me._ProgressBar1_2.Visible = False
        '
        'lblReportSel
        '
        Me.lblReportSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblReportSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReportSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportSel.ForeColor = System.Drawing.Color.White
        Me.lblReportSel.Location = New System.Drawing.Point(30, 83)
        Me.lblReportSel.Name = "lblReportSel"
        Me.lblReportSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportSel.Size = New System.Drawing.Size(585, 21)
        Me.lblReportSel.TabIndex = 44
        Me.lblReportSel.Text = "Select Report to Convert"
        Me.lblReportSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReportTime
        '
        Me.lblReportTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblReportTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReportTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReportTime.ForeColor = System.Drawing.Color.White
        Me.lblReportTime.Location = New System.Drawing.Point(30, 311)
        Me.lblReportTime.Name = "lblReportTime"
        Me.lblReportTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReportTime.Size = New System.Drawing.Size(585, 21)
        Me.lblReportTime.TabIndex = 45
        Me.lblReportTime.Text = "Total Reports: 0"
        Me.lblReportTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstReports
        '
        Me.lstReports.BackColor = System.Drawing.Color.White
        Me.lstReports.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstReports, "530")
        Me.hlpVboc.SetHelpNavigator(Me.lstReports, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.lstReports.LabelEdit = True
        Me.lstReports.LargeImageList = Me.ImageList1
        Me.lstReports.Location = New System.Drawing.Point(30, 101)
        Me.lstReports.MultiSelect = False
        Me.lstReports.Name = "lstReports"
        Me.hlpVboc.SetShowHelp(Me.lstReports, True)
        Me.lstReports.Size = New System.Drawing.Size(585, 211)
        Me.lstReports.SmallImageList = Me.ImageList1
        Me.lstReports.TabIndex = 23
        Me.lstReports.UseCompatibleStateImageBehavior = False
        Me.lstReports.View = System.Windows.Forms.View.List
        '
        '_tabSelect_TabPage3
        '
        Me._tabSelect_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage3.Controls.Add(Me.cmdAllMacros)
        Me._tabSelect_TabPage3.Controls.Add(Me.cmdConvertMac)
        Me._tabSelect_TabPage3.Controls.Add(Me.lstMacros)
        Me._tabSelect_TabPage3.Controls.Add(Me._ProgressBar1_3)
        Me._tabSelect_TabPage3.Controls.Add(Me.lblMacroTime)
        Me._tabSelect_TabPage3.Controls.Add(Me.LblMacroSel)
        Me._tabSelect_TabPage3.ImageIndex = 3
        Me._tabSelect_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage3.Name = "_tabSelect_TabPage3"
        Me._tabSelect_TabPage3.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage3.TabIndex = 3
        Me._tabSelect_TabPage3.Text = " Macros"
        '
        'lstMacros
        '
        Me.lstMacros.BackColor = System.Drawing.Color.White
        Me.lstMacros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstMacros, "510")
        Me.hlpVboc.SetHelpNavigator(Me.lstMacros, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstMacros.LabelEdit = True
        Me.lstMacros.LargeImageList = Me.ImageList1
        Me.lstMacros.Location = New System.Drawing.Point(30, 52)
        Me.lstMacros.MultiSelect = False
        Me.lstMacros.Name = "lstMacros"
        Me.hlpVboc.SetShowHelp(Me.lstMacros, True)
        Me.lstMacros.Size = New System.Drawing.Size(585, 253)
        Me.lstMacros.SmallImageList = Me.ImageList1
        Me.lstMacros.TabIndex = 26
        Me.lstMacros.UseCompatibleStateImageBehavior = False
        Me.lstMacros.View = System.Windows.Forms.View.List
        '
        '_ProgressBar1_3
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_3, CType(3, Short))
        Me._ProgressBar1_3.Location = New System.Drawing.Point(30, 328)
        Me._ProgressBar1_3.Name = "_ProgressBar1_3"
        Me._ProgressBar1_3.Size = New System.Drawing.Size(585, 17)
        Me._ProgressBar1_3.TabIndex = 75
        Me._ProgressBar1_3.Visible = False
        '
        'lblMacroTime
        '
        Me.lblMacroTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMacroTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMacroTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMacroTime.ForeColor = System.Drawing.Color.White
        Me.lblMacroTime.Location = New System.Drawing.Point(30, 304)
        Me.lblMacroTime.Name = "lblMacroTime"
        Me.lblMacroTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMacroTime.Size = New System.Drawing.Size(585, 21)
        Me.lblMacroTime.TabIndex = 47
        Me.lblMacroTime.Text = "Total Macros: 0"
        Me.lblMacroTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblMacroSel
        '
        Me.LblMacroSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblMacroSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblMacroSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMacroSel.ForeColor = System.Drawing.Color.White
        Me.LblMacroSel.Location = New System.Drawing.Point(30, 32)
        Me.LblMacroSel.Name = "LblMacroSel"
        Me.LblMacroSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMacroSel.Size = New System.Drawing.Size(585, 21)
        Me.LblMacroSel.TabIndex = 46
        Me.LblMacroSel.Text = "Select Macro to Convert"
        Me.LblMacroSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_tabSelect_TabPage4
        '
        Me._tabSelect_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage4.Controls.Add(Me.cmdAllMods)
        Me._tabSelect_TabPage4.Controls.Add(Me.cmdConvertMod)
        Me._tabSelect_TabPage4.Controls.Add(Me.lstModules)
        Me._tabSelect_TabPage4.Controls.Add(Me._ProgressBar1_4)
        Me._tabSelect_TabPage4.Controls.Add(Me.lblModuleTime)
        Me._tabSelect_TabPage4.Controls.Add(Me.LblModSel)
        Me._tabSelect_TabPage4.ImageIndex = 4
        Me._tabSelect_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage4.Name = "_tabSelect_TabPage4"
        Me._tabSelect_TabPage4.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage4.TabIndex = 4
        Me._tabSelect_TabPage4.Text = " Modules"
        '
        'lstModules
        '
        Me.lstModules.BackColor = System.Drawing.Color.White
        Me.lstModules.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstModules, "490")
        Me.hlpVboc.SetHelpNavigator(Me.lstModules, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstModules.LabelEdit = True
        Me.lstModules.LargeImageList = Me.ImageList1
        Me.lstModules.Location = New System.Drawing.Point(30, 53)
        Me.lstModules.Name = "lstModules"
        Me.hlpVboc.SetShowHelp(Me.lstModules, True)
        Me.lstModules.Size = New System.Drawing.Size(585, 253)
        Me.lstModules.SmallImageList = Me.ImageList1
        Me.lstModules.TabIndex = 29
        Me.lstModules.UseCompatibleStateImageBehavior = False
        Me.lstModules.View = System.Windows.Forms.View.List
        '
        '_ProgressBar1_4
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_4, CType(4, Short))
        Me._ProgressBar1_4.Location = New System.Drawing.Point(30, 329)
        Me._ProgressBar1_4.Name = "_ProgressBar1_4"
        Me._ProgressBar1_4.Size = New System.Drawing.Size(585, 17)
        Me._ProgressBar1_4.TabIndex = 76
        Me._ProgressBar1_4.Visible = False
        '
        'lblModuleTime
        '
        Me.lblModuleTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblModuleTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModuleTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblModuleTime.ForeColor = System.Drawing.Color.White
        Me.lblModuleTime.Location = New System.Drawing.Point(30, 305)
        Me.lblModuleTime.Name = "lblModuleTime"
        Me.lblModuleTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblModuleTime.Size = New System.Drawing.Size(585, 21)
        Me.lblModuleTime.TabIndex = 49
        Me.lblModuleTime.Text = "Total Modules: 0"
        Me.lblModuleTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblModSel
        '
        Me.LblModSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblModSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblModSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblModSel.ForeColor = System.Drawing.Color.White
        Me.LblModSel.Location = New System.Drawing.Point(30, 33)
        Me.LblModSel.Name = "LblModSel"
        Me.LblModSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblModSel.Size = New System.Drawing.Size(585, 21)
        Me.LblModSel.TabIndex = 48
        Me.LblModSel.Text = "Select Module to Convert"
        Me.LblModSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_tabSelect_TabPage5
        '
        Me._tabSelect_TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage5.Controls.Add(Me.cboFormNames)
        Me._tabSelect_TabPage5.Controls.Add(Me.cmdAllObjs)
        Me._tabSelect_TabPage5.Controls.Add(Me.cmdConvertObj)
        Me._tabSelect_TabPage5.Controls.Add(Me.lstObjects)
        Me._tabSelect_TabPage5.Controls.Add(Me._ProgressBar1_5)
        Me._tabSelect_TabPage5.Controls.Add(Me.lblObjectTime)
        Me._tabSelect_TabPage5.Controls.Add(Me.LblObjSel)
        Me._tabSelect_TabPage5.Controls.Add(Me.lblSelectVBStartupForm)
        Me.hlpVboc.SetHelpKeyword(Me._tabSelect_TabPage5, "")
        Me.hlpVboc.SetHelpNavigator(Me._tabSelect_TabPage5, System.Windows.Forms.HelpNavigator.Topic)
        Me._tabSelect_TabPage5.ImageIndex = 5
        Me._tabSelect_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage5.Name = "_tabSelect_TabPage5"
        Me.hlpVboc.SetShowHelp(Me._tabSelect_TabPage5, True)
        Me._tabSelect_TabPage5.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage5.TabIndex = 5
        Me._tabSelect_TabPage5.Text = " Create VB.NET Project (.vbproj)"
        '
        'cboFormNames
        '
        Me.cboFormNames.BackColor = System.Drawing.Color.White
        Me.cboFormNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFormNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.hlpVboc.SetHelpKeyword(Me.cboFormNames, "330")
        Me.hlpVboc.SetHelpNavigator(Me.cboFormNames, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cboFormNames.Location = New System.Drawing.Point(157, 30)
        Me.cboFormNames.Name = "cboFormNames"
        Me.cboFormNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hlpVboc.SetShowHelp(Me.cboFormNames, True)
        Me.cboFormNames.Size = New System.Drawing.Size(458, 21)
        Me.cboFormNames.TabIndex = 13
        '
        'lstObjects
        '
        Me.lstObjects.BackColor = System.Drawing.Color.White
        Me.lstObjects.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpVboc.SetHelpKeyword(Me.lstObjects, "500")
        Me.hlpVboc.SetHelpNavigator(Me.lstObjects, System.Windows.Forms.HelpNavigator.TopicId)
        Me.lstObjects.LabelEdit = True
        Me.lstObjects.LargeImageList = Me.ImageList1
        Me.lstObjects.Location = New System.Drawing.Point(30, 81)
        Me.lstObjects.Name = "lstObjects"
        Me.hlpVboc.SetShowHelp(Me.lstObjects, True)
        Me.lstObjects.Size = New System.Drawing.Size(585, 229)
        Me.lstObjects.SmallImageList = Me.ImageList1
        Me.lstObjects.TabIndex = 33
        Me.lstObjects.UseCompatibleStateImageBehavior = False
        Me.lstObjects.View = System.Windows.Forms.View.List
        '
        '_ProgressBar1_5
        '
        Me.ProgressBar1.SetIndex(Me._ProgressBar1_5, CType(5, Short))
        Me._ProgressBar1_5.Location = New System.Drawing.Point(30, 333)
        Me._ProgressBar1_5.Name = "_ProgressBar1_5"
        Me._ProgressBar1_5.Size = New System.Drawing.Size(585, 17)
        Me._ProgressBar1_5.TabIndex = 77
        Me._ProgressBar1_5.Visible = False
        '
        'lblObjectTime
        '
        Me.lblObjectTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblObjectTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblObjectTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblObjectTime.ForeColor = System.Drawing.Color.White
        Me.lblObjectTime.Location = New System.Drawing.Point(30, 309)
        Me.lblObjectTime.Name = "lblObjectTime"
        Me.lblObjectTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblObjectTime.Size = New System.Drawing.Size(585, 21)
        Me.lblObjectTime.TabIndex = 52
        Me.lblObjectTime.Text = "Total Forms and Modules: 0"
        Me.lblObjectTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblObjSel
        '
        Me.LblObjSel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblObjSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblObjSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblObjSel.ForeColor = System.Drawing.Color.White
        Me.LblObjSel.Location = New System.Drawing.Point(30, 61)
        Me.LblObjSel.Name = "LblObjSel"
        Me.LblObjSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblObjSel.Size = New System.Drawing.Size(585, 21)
        Me.LblObjSel.TabIndex = 51
        Me.LblObjSel.Text = "Select Form or Module to Convert to Visual Basic Project"
        Me.LblObjSel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelectVBStartupForm
        '
        Me.lblSelectVBStartupForm.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectVBStartupForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectVBStartupForm.ForeColor = System.Drawing.Color.Black
        Me.lblSelectVBStartupForm.Location = New System.Drawing.Point(30, 33)
        Me.lblSelectVBStartupForm.Name = "lblSelectVBStartupForm"
        Me.lblSelectVBStartupForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectVBStartupForm.Size = New System.Drawing.Size(130, 16)
        Me.lblSelectVBStartupForm.TabIndex = 50
        Me.lblSelectVBStartupForm.Text = "Select VB Startup Form:"
        '
        '_tabSelect_TabPage6
        '
        Me._tabSelect_TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me._tabSelect_TabPage6.Controls.Add(Me.cmdPrev)
        Me._tabSelect_TabPage6.Controls.Add(Me.cmdNext)
        Me._tabSelect_TabPage6.Controls.Add(Me.lblCurrentPage)
        Me._tabSelect_TabPage6.Controls.Add(Me.lblLastPage)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_0)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_1)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_2)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_3)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_4)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_5)
        Me._tabSelect_TabPage6.Controls.Add(Me._lblInfo_6)
        Me._tabSelect_TabPage6.Controls.Add(Me.lblAnyObject)
        Me._tabSelect_TabPage6.Controls.Add(Me.lblTitle)
        Me._tabSelect_TabPage6.ImageIndex = 6
        Me._tabSelect_TabPage6.Location = New System.Drawing.Point(4, 22)
        Me._tabSelect_TabPage6.Name = "_tabSelect_TabPage6"
        Me._tabSelect_TabPage6.Size = New System.Drawing.Size(690, 378)
        Me._tabSelect_TabPage6.TabIndex = 6
        Me._tabSelect_TabPage6.Text = "How To"
        '
        'lblCurrentPage
        '
        Me.lblCurrentPage.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurrentPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrentPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentPage.Location = New System.Drawing.Point(640, 330)
        Me.lblCurrentPage.Name = "lblCurrentPage"
        Me.lblCurrentPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrentPage.Size = New System.Drawing.Size(25, 17)
        Me.lblCurrentPage.TabIndex = 61
        Me.lblCurrentPage.Text = "0"
        Me.lblCurrentPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblCurrentPage.Visible = False
        '
        'lblLastPage
        '
        Me.lblLastPage.BackColor = System.Drawing.SystemColors.Control
        Me.lblLastPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastPage.Location = New System.Drawing.Point(616, 330)
        Me.lblLastPage.Name = "lblLastPage"
        Me.lblLastPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastPage.Size = New System.Drawing.Size(25, 17)
        Me.lblLastPage.TabIndex = 62
        Me.lblLastPage.Text = "5"
        Me.lblLastPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLastPage.Visible = False
        '
        '_lblInfo_0
        '
        Me._lblInfo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_0, CType(0, Short))
        Me._lblInfo_0.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_0.Name = "_lblInfo_0"
        Me._lblInfo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_0.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_0.TabIndex = 64
        '
        '_lblInfo_1
        '
        Me._lblInfo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_1, CType(1, Short))
        Me._lblInfo_1.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_1.Name = "_lblInfo_1"
        Me._lblInfo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_1.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_1.TabIndex = 65
        Me._lblInfo_1.Visible = False
        '
        '_lblInfo_2
        '
        Me._lblInfo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_2, CType(2, Short))
        Me._lblInfo_2.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_2.Name = "_lblInfo_2"
        Me._lblInfo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_2.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_2.TabIndex = 66
        Me._lblInfo_2.Visible = False
        '
        '_lblInfo_3
        '
        Me._lblInfo_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_3, CType(3, Short))
        Me._lblInfo_3.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_3.Name = "_lblInfo_3"
        Me._lblInfo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_3.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_3.TabIndex = 67
        Me._lblInfo_3.Visible = False
        '
        '_lblInfo_4
        '
        Me._lblInfo_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_4, CType(4, Short))
        Me._lblInfo_4.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_4.Name = "_lblInfo_4"
        Me._lblInfo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_4.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_4.TabIndex = 68
        Me._lblInfo_4.Visible = False
        '
        '_lblInfo_5
        '
        Me._lblInfo_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_5, CType(5, Short))
        Me._lblInfo_5.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_5.Name = "_lblInfo_5"
        Me._lblInfo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_5.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_5.TabIndex = 69
        Me._lblInfo_5.Visible = False
        '
        '_lblInfo_6
        '
        Me._lblInfo_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblInfo_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblInfo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblInfo_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInfo.SetIndex(Me._lblInfo_6, CType(6, Short))
        Me._lblInfo_6.Location = New System.Drawing.Point(24, 57)
        Me._lblInfo_6.Name = "_lblInfo_6"
        Me._lblInfo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblInfo_6.Size = New System.Drawing.Size(639, 273)
        Me._lblInfo_6.TabIndex = 70
        Me._lblInfo_6.Visible = False
        '
        'lblAnyObject
        '
        Me.lblAnyObject.BackColor = System.Drawing.SystemColors.Control
        Me.lblAnyObject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnyObject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnyObject.Location = New System.Drawing.Point(24, 331)
        Me.lblAnyObject.Name = "lblAnyObject"
        Me.lblAnyObject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnyObject.Size = New System.Drawing.Size(586, 16)
        Me.lblAnyObject.TabIndex = 71
        Me.lblAnyObject.Text = "For Help on any Object in the Object Converter window, Right-Click on the Object "
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Green
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(24, 33)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(527, 25)
        Me.lblTitle.TabIndex = 63
        Me.lblTitle.Text = "Using the Object Converter"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPercent
        '
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPercent.Location = New System.Drawing.Point(659, 106)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercent.Size = New System.Drawing.Size(33, 17)
        Me.lblPercent.TabIndex = 58
        Me.lblPercent.Text = "0%"
        Me.lblPercent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPercent.Visible = False
        '
        'lblConverting
        '
        Me.lblConverting.BackColor = System.Drawing.SystemColors.Control
        Me.lblConverting.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConverting.ForeColor = System.Drawing.Color.Black
        Me.lblConverting.Location = New System.Drawing.Point(12, 107)
        Me.lblConverting.Name = "lblConverting"
        Me.lblConverting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConverting.Size = New System.Drawing.Size(65, 16)
        Me.lblConverting.TabIndex = 57
        Me.lblConverting.Text = "Converting:"
        '
        'lblSaveIn
        '
        Me.lblSaveIn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSaveIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSaveIn.ForeColor = System.Drawing.Color.Black
        Me.lblSaveIn.Location = New System.Drawing.Point(12, 83)
        Me.lblSaveIn.Name = "lblSaveIn"
        Me.lblSaveIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSaveIn.Size = New System.Drawing.Size(59, 23)
        Me.lblSaveIn.TabIndex = 55
        Me.lblSaveIn.Text = "Save &in:"
        '
        'lblOpenMDB
        '
        Me.lblOpenMDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOpenMDB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOpenMDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOpenMDB.ForeColor = System.Drawing.Color.White
        Me.lblOpenMDB.Location = New System.Drawing.Point(12, 56)
        Me.lblOpenMDB.Name = "lblOpenMDB"
        Me.lblOpenMDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOpenMDB.Size = New System.Drawing.Size(637, 21)
        Me.lblOpenMDB.TabIndex = 54
        Me.lblOpenMDB.Text = "Open a Microsoft Access 97 through 2007 sample database (.MDB or .ACCDB) to conve" & _
    "rt to Visual Basic .NET..."
        Me.lblOpenMDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPct
        '
        Me.lblPct.BackColor = System.Drawing.Color.Transparent
        Me.lblPct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPct.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPct.Location = New System.Drawing.Point(76, 107)
        Me.lblPct.Name = "lblPct"
        Me.lblPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPct.Size = New System.Drawing.Size(537, 17)
        Me.lblPct.TabIndex = 53
        '
        'CmnOpenDlg
        '
        Me.CmnOpenDlg.DefaultExt = "*.mdb"
        Me.CmnOpenDlg.FileName = "*.mdb"
        Me.CmnOpenDlg.Filter = "Microsoft Access Databases (*.mdb)|*.mdb"
        Me.CmnOpenDlg.Title = "Open a Microsoft Access Database"
        '
        'opnFileDlg
        '
        Me.opnFileDlg.DefaultExt = "*.mdb"
        Me.opnFileDlg.FileName = "*.mdb"
        Me.opnFileDlg.Filter = "Microsoft Access Databases (*.mdb)|*.mdb"
        '
        'hlpVboc
        '
        Me.hlpVboc.HelpNamespace = "ochelp.chm"
        '
        'frmObjectConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(706, 537)
        Me.Controls.Add(Me.fraWin)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(5, 24)
        Me.MinimizeBox = False
        Me.Name = "frmObjectConverter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Microsoft Access to Visual Basic Object Converter (Eval)"
        Me.fraWin.ResumeLayout(False)
        Me.fraWin.PerformLayout()
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.tabSelect.ResumeLayout(False)
        Me._tabSelect_TabPage0.ResumeLayout(False)
        Me._tabSelect_TabPage1.ResumeLayout(False)
        Me._fraConvert_0.ResumeLayout(False)
        Me._tabSelect_TabPage2.ResumeLayout(False)
        Me._fraConvert_1.ResumeLayout(False)
        Me._tabSelect_TabPage3.ResumeLayout(False)
        Me._tabSelect_TabPage4.ResumeLayout(False)
        Me._tabSelect_TabPage5.ResumeLayout(False)
        Me._tabSelect_TabPage6.ResumeLayout(False)
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFindPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fraConvert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFindPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optContinuous, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMultiPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
