Partial Friend Class frmObjectConverter
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents cboFormNames As System.Windows.Forms.ComboBox
    Public WithEvents lstObjects As System.Windows.Forms.ListView
    Public WithEvents _ProgressBar1_5 As System.Windows.Forms.ProgressBar
    Public WithEvents lblObjectTime As System.Windows.Forms.Label
    Public WithEvents LblObjSel As System.Windows.Forms.Label
    Public WithEvents lblSelectVBStartupForm As System.Windows.Forms.Label
	Public WithEvents _tabSelect_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents lblCurrentPage As System.Windows.Forms.Label
    Public WithEvents lblLastPage As System.Windows.Forms.Label
    Public WithEvents _lblInfo_0 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_1 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_2 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_3 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_4 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_5 As System.Windows.Forms.Label
    Public WithEvents _lblInfo_6 As System.Windows.Forms.Label
    Public WithEvents lblAnyObject As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents cmdPrev As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents _tabSelect_TabPage6 As System.Windows.Forms.TabPage
	Public WithEvents tabSelect As System.Windows.Forms.TabControl
    Public WithEvents lblPercent As System.Windows.Forms.Label
    Public WithEvents lblConverting As System.Windows.Forms.Label
    Public WithEvents lblCurDb As System.Windows.Forms.Label
    Public WithEvents lblSaveIn As System.Windows.Forms.Label
    Public WithEvents lblOpenMDB As System.Windows.Forms.Label
    Public WithEvents lblPct As System.Windows.Forms.Label
    Public WithEvents fraWin As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar1 As Microsoft.VisualBasic.Compatibility.VB6.ProgressBarArray
    Public WithEvents cmdFindPath As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents fraConvert As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents lblFindPath As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblInfo As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents optContinuous As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optMultiPage As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
#End Region 
End Class
