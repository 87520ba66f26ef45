' Holds the designer-side declarations for a Windows Forms dialog: its non-visual components, a
' large set of constants and the state shared across the class. The constants fall into three
' groups: VB6 project-file lines for ActiveX controls and type-library references, fragments of
' Access VBA and DAO source text, and layout offsets. The fields keep the DAO database and the
' Access form, control, subform and subreport currently in use, plus dynamic string arrays of
' names. Option Strict Off lets the Object-typed fields be used with late binding.
Option Explicit On
Option Strict Off

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmObjectConverter

    Inherits System.Windows.Forms.Form

#Region "- Controls -"

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CmnOpenDlg As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' WithEvents lets methods of this class handle the image list's and help provider's events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents hlpVboc As System.Windows.Forms.HelpProvider

#End Region

#Region "- Constant Declarations -"

    ''' <summary>
    ''' Each Object= constant follows the VB6 .vbp layout: Object={class id}#version#0; then the
    ''' control's file name.
    ''' </summary>
    Const VB_ADO As String = "Object={67397AA1-7FB1-11D0-B148-00A0C922E820}#6.0#0; MSADODC.OCX"
    Const VB_DBLIST As String = "Object={FAEEE763-117E-101B-8933-08002B2F4F5A}#1.1#0; DBLIST32.OCX"
    Const VB_CAL As String = "Object={8E27C92E-1264-101C-8A2F-040224009C02}#7.0#0; MSCAL.OCX"
    Const VB_COMNCTL As String = "Object={6B7E6392-850A-101B-AFC0-4210102A8DA7}#1.3#0; COMCTL32.OCX"
    Const VB_COMCTL As String = "Object={831FDD16-0C5C-11D2-A9FC-0000F8754DA1}#2.0#0; MSCOMCTL.OCX"
    Const VB_COMNDLG As String = "Object={F9043C88-F6F2-101A-A3C9-08002B2F49FB}#1.1#0; COMDLG32.OCX"
    Const VB_DATAGRD As String = "Object={CDE57A40-8B86-11D0-B3C6-00A0C90AEA82}#1.0#0; MSDATGRD.OCX"
    ''' <summary>
    ''' Constants starting with a hash carry only a type-library description, and VB_MSBIND puts a
    ''' DLL file name before its hash, so none of them follow the Object= layout.
    ''' </summary>
    Const VB_DAO As String = "#Microsoft DAO 3.6 Object Library"
    Const VB_RICHTXT As String = "Object={3B7C8863-D78F-101B-B9B5-04021C009402}#1.1#0; RICHTX32.OCX"
    Const VB_TABCTL As String = "Object={BDC217C8-ED16-11CD-956C-0000C04E4C0A}#1.1#0; TABCTL32.OCX"
    ''' <summary>
    ''' The two literals are joined at compile time, so this is a single constant string like the
    ''' others.
    ''' </summary>
    Const VB_SUBFORM As String = "Object={7DC886F8-CA79-49F5-BF21-E41637953E3C}" & "#7.0#0; LQSubControl.ocx"
    Const VB_DATAREP As String = "Object={5C8CED40-8909-11D0-9483-00A0C91110ED}#1.0#0; MSDATREP.OCX"
    Const VB_MSBIND As String = "MSBIND.DLL#Microsoft Data Binding Collection"
    Const VB_OFFC10 As String = "#Microsoft Office 10.0 Object Library"
    Const VB_DATAENV As String = "#Microsoft Data Environment Instance 6.0"
    Const VB_ACTVX As String = "#Microsoft ActiveX Data Objects 2.0 Library"
    Const VB_DATARPT As String = "#Microsoft Data Report Designer v6.0"
    Const VB_DATAFMT As String = "#Microsoft Data Formatting Object Library"

    ''' <summary>
    ''' These Reference= lines use the .vbp form *\G{library id}#version#0#.
    ''' </summary>
    Const VB_MSBIND_REF As String = "Reference=*\G{56BF9020-7A2F-11D0-9482-00A0C91110ED}#1.0#0#;"
    Const VB_DAO_REF As String = "Reference=*\G{00025E01-0000-0000-C000-000000000046}#5.0#0#"
    Const VB_OFFC10_REF As String = "Reference=*\G{2DF8D04C-5BFA-101B-BDE5-00AA0044DE52}#2.2#0#"
    Const VB_DATA_ENV_REF As String = "Reference=*\G{3D5C6BF0-69A3-11D0-B393-00A0C9055D8E}#1.0#0#"
    Const VB_ACTVX_REF As String = "Reference=*\G{00000200-0000-0010-8000-00AA006D2EA4}#2.0#0#"
    Const VB_DATA_RPT_REF As String = "Reference=*\G{642AC760-AAB4-11D0-8494-00A0C90DC8A9}#1.0#0#"
    Const VB_DATA_FMT_REF As String = "Reference=*\G{6B263850-900B-11D0-9484-00A0C91110ED}#1.0#0#"

    ''' <summary>
    ''' Each text constant is a fragment of Access VBA or DAO code rather than a whole statement.
    ''' FORM_LOAD_SUB and FORM_OPEN_SUB stop at the opening parenthesis, so they can match only as a
    ''' prefix or substring of a line, whatever the argument list is.
    ''' </summary>
    Const OPT_COMP As String = "Option Compare Database"
    Const OPT_EXPL As String = "Option Explicit"
    Const FORM_LOAD_SUB As String = "Private Sub Form_Load("
    Const FORM_OPEN_SUB As String = "Private Sub Form_Open("
    Const DBL_CLICK As String = "_DblClick(Cancel"
    Const ATTRIB As String = "Attribute"
    Const VERSION_CLASS As String = "VERSION 1.0 CLASS"
    Const DO_CMD As String = "DoCmd."
    Const HIDN_QUERY As String = "~"
    ''' <summary>
    ''' The leading "= " means this matches an assignment from CurrentDb, not every mention of the
    ''' name.
    ''' </summary>
    Const CURR_DB As String = "= CurrentDb"
    Const CLOSE_CURR_DB As String = "CloseCurrentDatabase"
    Const NEW_CURR_DB As String = "NewCurrentDatabase"
    Const OPEN_CURR_DB As String = "OpenCurrentDatabase"
    Const SYS_CMD As String = "SysCmd("
    Const AS_SNAP As String = "As Snapshot"
    Const AS_DYNA As String = "As Dynaset"
    Const AS_TABLE As String = "As Table"
    Const AS_RECSET As String = "As Recordset"
    Const CREATE_DYNA As String = "CreateDynaset"
    Const CREATE_SNAP As String = "CreateSnapshot"
    Const OPEN_TABLE As String = "OpenTable"
    Const OPEN_RECSET As String = "OpenRecordset"
    Const OPEN_QRYDEF As String = "CreateQueryDef"
    Const DEL_QRYDEF As String = "DeleteQueryDef"
    Const EXE_SQL As String = "Execute"

    ''' <summary>
    ''' Layout values fit in Short, but HIDN_LEFT must be Integer because -75000 lies below the
    ''' Short minimum of -32768.
    ''' </summary>
    Const VB_FRM_LEFT As Short = 60
    Const VB_FRM_TOP As Short = 345
    Const HIDN_LEFT As Integer = -75000
    Const CTL_LEFT_ADJUST As Short = 120
    Const CTL_SECTION_HDR As Short = 720
    Const CTL_TOP_ADJUST As Short = 120
    Const DATA_CTL_HEIGHT As Short = 330
    Const DATA_CTL_LEFT As Short = 1440
    Const DATA_CTL_TOP_ADJUST As Short = 415
    Const DATA_CTL_WIDTH As Short = 1440
    Const TAB_TOP_ADJUST As Short = 600
    Const TAB_CTL_TOP As Short = 300
    Const MAX_CONTROLS As Short = 254
    Const FRAME_WIDTH As Short = 10095
    ''' <summary>
    ''' A doubled quote inside a literal is an escaped quote, so DBL_QUOTES is one character long.
    ''' </summary>
    Const DBL_QUOTES As String = """"
    Const IMG_PATH As String = ""
    ''' <summary>
    ''' File number of the form's .Designer.vb: CreateVBForm opens it as file 3 and calls
    ''' InitFormControls between its own lines to that file.
    ''' </summary>
    Const mconFFCloseSub As Short = 3

#End Region

#Region "- Local Variable Declarations -"

    ''' <summary>
    ''' These current-object fields are shared by the class's methods and stay Nothing until
    ''' assigned.
    ''' </summary>
    Dim mdbsCurr As dao.Database
    Dim mctlCurr As Microsoft.Office.Interop.Access.Control
    Dim mfrmCurr As Microsoft.Office.Interop.Access.Form
    Dim mfrmSub As Microsoft.Office.Interop.Access.Form
    Dim mrptSub As Microsoft.Office.Interop.Access.Report
    Dim mctlPageObj As Object, mctlFrameObj As Object, mctlSubFrmObj As Object
    Dim mstrOptGroupName As String
    Dim mstrQryBasName As String
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim, so calling UBound on one before it
    ''' is sized throws.
    ''' </summary>
    Dim mstrArrVbFrms() As String
    Dim mstrArrVbMods() As String
    Dim mstrArrVbQrys() As String
    Dim mstrArrAcQrys() As String, mstrArrAcForms() As String, mstrArrAcMods() As String
    Dim mstrArrAcMacros() As String, mstrArrAcReports() As String, mstrArrControls() As String
    Dim mstrArrDesigners() As String, mstrArrPics() As String, mstrArrFormNames() As String
    Dim mstrArrDupCtls() As String, mstrArrContForms() As String, mstrArrComboItems() As String
    Dim mstrArrListBoxItems() As String
    Dim marrRecordsetNames() As String
    Dim mstrArrPageCtlName() As String
    Dim mintNumAdoCtls As Short

#End Region

End Class
