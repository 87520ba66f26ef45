' Declares the state fields and control fields of a Windows Forms form, and builds and tears the
' form down. The module-level fields hold names, counts, sizes and flags that the form's methods
' can share between calls, and each new instance starts with them set to empty strings, zero or
' False. The constructor runs the base constructor, then InitializeComponent, then
' Form_Initialize_Renamed, and Dispose frees the components container before handing off to the
' base form. The WithEvents fields at the end hold the buttons, lists, labels, progress bars and
' tab pages, so event handlers can bind to them with Handles clauses.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Scripting
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Every string field starts as an empty string rather than Nothing, so instance members such
	''' as Length or Trim can be called on it before any assignment without raising a null reference
	''' error.
	''' </summary>
	Private mstrFormName As String = ""
	Private mstrDbName As String = ""
	Private mstrObjName As String = ""
	Private mstrCmdStr As String = ""
	Private mstrComnDlgName As String = ""
	Private mstrObjProp As String = ""
	Private mstrVbFrmName As String = ""
	Private mstrVbBasName As String = ""
	Private mstrAcQryName As String = ""
	Private mstrAcObjName As String = ""
	Private mstrAcModName As String = ""
	Private mstrConvName As String = ""
	Private mstrVbDestDir As String = ""
	Private mstrNumSpcs As String = ""
	Private mstrDbPath As String = ""
	Private mstrSubformName As String = ""
	Private mstrDesignerName As String = ""
	Private pstrGroupingName As String = ""
	Private mstrSectionName As String = ""
	Private mstrRptRecordSrc As String = ""
	Private mstrLblFormSelCap As String = ""
	Private mstrLblFormTotalCap As String = ""
	Private mstrControlName As String = ""
	Private mstrDEPath As String = ""
	Private mstrADOPath As String = ""
	Private mstrInitDir As String = ""
	Private mvntFileData As String = ""
	''' <summary>
	''' Counters and measurements start at zero, and the explicit initializers run again for each
	''' new instance, so no count carries over from an earlier form object.
	''' </summary>
	Private mlngNumDataCtls As Integer = 0
	Private mlngObjHeight As Integer = 0
	Private mlngNumControls As Integer = 0
	Private mintNumQrys As Integer = 0
	Private mintNumMods As Integer = 0
	Private mintNumObjs As Integer = 0
	Private mintNumReports As Integer = 0
	Private mintNumForms As Integer = 0
	Private mintNumMacros As Integer = 0
	Private mintNumGridViews As Integer = 0
	Private mintNumGridInits As Integer = 0
	Private mintNumGridWiths As Integer = 0
	Private mintCtlType As Integer = 0
	Private mintFrmHdr As Integer = 0
	Private mintFrmPgHdr As Integer = 0
	Private mintFrmDetail As Integer = 0
	Private mintFrmPgFtr As Integer = 0
	Private mintFrmFooter As Integer = 0
	''' <summary>
	''' Four numbered group levels each get a header field and a footer field, eight in all, and the
	''' Sub-prefixed block below repeats the same eight names.
	''' </summary>
	Private mintGroupLevel1Hdr As Integer = 0
	Private mintGroupLevel2Hdr As Integer = 0
	Private mintGroupLevel3Hdr As Integer = 0
	Private mintGroupLevel4Hdr As Integer = 0
	Private mintGroupLevel1Ftr As Integer = 0
	Private mintGroupLevel2Ftr As Integer = 0
	Private mintGroupLevel3Ftr As Integer = 0
	Private mintGroupLevel4Ftr As Integer = 0
	Private mintSubFrmHdr As Integer = 0
	Private mintSubFrmPgHdr As Integer = 0
	Private mintSubFrmDetail As Integer = 0
	Private mintSubFrmPgFtr As Integer = 0
	Private mintSubFrmFooter As Integer = 0
	Private mintSubObjHeight As Integer = 0
	Private mintSubGroupLevel1Hdr As Integer = 0
	Private mintSubGroupLevel2Hdr As Integer = 0
	Private mintSubGroupLevel3Hdr As Integer = 0
	Private mintSubGroupLevel4Hdr As Integer = 0
	Private mintSubGroupLevel1Ftr As Integer = 0
	Private mintSubGroupLevel2Ftr As Integer = 0
	Private mintSubGroupLevel3Ftr As Integer = 0
	Private mintSubGroupLevel4Ftr As Integer = 0
	Private mintFrameTop As Integer = 0
	Private mintPageNum As Integer = 0
	Private mintTabHeight As Integer = 0
	Private mintTabLeft As Integer = 0
	Private mintTabWidth As Integer = 0
	Private mintSubFormTop As Integer = 0
	Private mintSubFormLeft As Integer = 0
	Private mintSubFormHeight As Integer = 0
	Private mintSubFormWidth As Integer = 0
	Private mintNumSubFormsInSub As Integer = 0
	Private mintSubFormCount As Integer = 0
	''' <summary>
	''' Flags start False, so any test on them before they are set takes the not-set branch.
	''' </summary>
	Private mblnAccess97 As Boolean = False
	Private mblnAccessNotOpen As Boolean = False
	Private mblnAddMod As Boolean = False
	Private mblnAdo As Boolean = False
	Private mblnAllQrys As Boolean = False
	Private mblnAttachErr As Boolean = False
	Private mblnAutoScrollForm As Boolean = False
	Private mblnCal As Boolean = False
	Private mblnClassMod As Boolean = False
	Private mblnComboList As Boolean = False
	Private mblnComCtl As Boolean = False
	Private mblnComnCtl As Boolean = False
	Private mblnComnDlg As Boolean = False
	Private mblnContForm As Boolean = False
	Private mblnDataCtl As Boolean = False
	Private mblnDataRepeater As Boolean = False
	Private mblnDataGrd As Boolean = False
	Private mblnDbList As Boolean = False
	Private mblnDupFormCtl As Boolean = False
	Private mblnExtractSQL As Boolean = False
	Private mblnFrameCtl As Boolean = False
	Private mblnImage As Boolean = False
	Private mblnInFrameCtl As Boolean = False
	Private mblnInSubForm As Boolean = False
	Private mblnIsReport As Boolean = False
	Private mblnInTabCtl As Boolean = False
	Private mblnListBoxList As Boolean = False
	Private mblnObjFirstOpen As Boolean = False
	Private mblnOneObj As Boolean = False
	Private mblnPanel As Boolean = False
	Private mblnParamQry As Boolean = False
	Private mblnRichTxt As Boolean = False
	Private mblnSubFormCtl As Boolean = False
	Private mblnSubformInSub As Boolean = False
	Private mblnSubformInTab As Boolean = False
	Private mblnTabCtl As Boolean = False
	Private mblnUseOdbc As Boolean = False
	Private mblnVbCtl As Boolean = False

	''' <summary>
	''' DebuggerNonUserCode makes the debugger treat this constructor as non-user code and step over
	''' it.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' The field initializers above run right after this base call and before
		' InitializeComponent, so every field is already reset before any control is created.
		MyBase.New()
		InitializeComponent()
		' Called only after InitializeComponent has returned, so the control fields that the
		' designer setup assigns are already set. Swapping the two calls would run this routine
		' while those fields are still Nothing.
		Form_Initialize_Renamed()
	End Sub

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True when the call comes through Dispose rather than a finalizer, and only
		' on that path is it valid to dispose other managed objects such as the components
		' container.
		If Disposing Then
			' The container may be Nothing, so it is checked before Dispose is called on it.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs whichever way Disposing is set, so the Form class can release its own
		' resources in both cases.
		MyBase.Dispose(Disposing)
	End Sub

	''' <summary>
	''' WithEvents lets methods handle these controls' events through Handles clauses. Assigning a
	''' different object to one of these fields moves those handlers onto the new object.
	''' </summary>
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents txtCurDir As System.Windows.Forms.TextBox
	Public WithEvents cmdOpen As System.Windows.Forms.Button
	Public WithEvents ImageList2 As System.Windows.Forms.ImageList
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents LblQuerySel As System.Windows.Forms.Label
	Public WithEvents lblQueryTime As System.Windows.Forms.Label
	''' <summary>
	''' Five progress bars follow the numbered pattern _ProgressBar1_0 to _ProgressBar1_4. In
	''' declaration order, each one appears among the fields listed just before the tab page field
	''' with the same number.
	''' </summary>
	Public WithEvents _ProgressBar1_0 As System.Windows.Forms.ProgressBar
	Public WithEvents lstQueries As System.Windows.Forms.ListView
	Public WithEvents cmdConvertQry As System.Windows.Forms.Button
	Public WithEvents cmdAllQrys As System.Windows.Forms.Button
	Public WithEvents chkMultiSel As System.Windows.Forms.CheckBox
	Public WithEvents _tabSelect_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _ProgressBar1_1 As System.Windows.Forms.ProgressBar
	''' <summary>
	''' WinForms lets only one radio button in a given container be checked at a time, so two
	''' buttons that share a container act as a single two-way choice.
	''' </summary>
	Public WithEvents _optContinuous_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optContinuous_1 As System.Windows.Forms.RadioButton
	Public WithEvents _fraConvert_0 As System.Windows.Forms.GroupBox
	Public WithEvents cmdAllForms As System.Windows.Forms.Button
	Public WithEvents cmdConvertFrm As System.Windows.Forms.Button
	Public WithEvents cmdObjProps As System.Windows.Forms.Button
	Public WithEvents lblFormTotal As System.Windows.Forms.Label
	Public WithEvents lblFormSel As System.Windows.Forms.Label
	Public WithEvents _tabSelect_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents lblReportSel As System.Windows.Forms.Label
	Public WithEvents lblReportTime As System.Windows.Forms.Label
	Public WithEvents _ProgressBar1_2 As System.Windows.Forms.ProgressBar
	Public WithEvents cmdConvertRpt As System.Windows.Forms.Button
	Public WithEvents cmdAllReports As System.Windows.Forms.Button
	Public WithEvents _tabSelect_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents cmdAllMacros As System.Windows.Forms.Button
	Public WithEvents cmdConvertMac As System.Windows.Forms.Button
	Public WithEvents lstMacros As System.Windows.Forms.ListView
	Public WithEvents _ProgressBar1_3 As System.Windows.Forms.ProgressBar
	Public WithEvents lblMacroTime As System.Windows.Forms.Label
	Public WithEvents LblMacroSel As System.Windows.Forms.Label
	Public WithEvents _tabSelect_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents cmdAllMods As System.Windows.Forms.Button
	Public WithEvents cmdConvertMod As System.Windows.Forms.Button
	Public WithEvents lstModules As System.Windows.Forms.ListView
	Public WithEvents _ProgressBar1_4 As System.Windows.Forms.ProgressBar
	Public WithEvents lblModuleTime As System.Windows.Forms.Label
	Public WithEvents LblModSel As System.Windows.Forms.Label
	Public WithEvents _tabSelect_TabPage4 As System.Windows.Forms.TabPage
	''' <summary>
	''' cmdAllObjs and cmdConvertObj repeat the All and Convert button pair that is declared for
	''' each earlier group.
	''' </summary>
	Public WithEvents cmdAllObjs As System.Windows.Forms.Button
	Public WithEvents cmdConvertObj As System.Windows.Forms.Button
End Class
