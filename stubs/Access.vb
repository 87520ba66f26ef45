' Stand-in for Microsoft Access automation (Microsoft.Office.Interop.Access). This is not the real
' library: it is a plain stand-in that reads the stand-in database XML file (README.md) and
' offers only the types and members the program uses. As in the interop assembly the program
' declares interfaces; the classes behind them carry the real class names (ApplicationClass,
' FormClass, TextBoxClass, ...) because the program compares GetType().Name with them.
Option Infer On

Imports System.Linq
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Microsoft.VisualBasic.CompilerServices

Namespace Microsoft.Office.Interop.Access

    Public Enum AcCloseSave : acSavePrompt = 0 : acSaveYes = 1 : acSaveNo = 2 : End Enum
    Public Enum AcCommand : acCmdWindowHide = 2 : acCmdAppMaximize = 10 : acCmdConvertMacrosToVisualBasic = 279 : End Enum
    Public Enum AcControlType
        acLabel = 100 : acRectangle = 101 : acLine = 102 : acImage = 103 : acCommandButton = 104 : acOptionButton = 105
        acCheckBox = 106 : acOptionGroup = 107 : acBoundObjectFrame = 108 : acTextBox = 109 : acListBox = 110 : acComboBox = 111
        acSubform = 112 : acObjectFrame = 114 : acPageBreak = 118 : acCustomControl = 119 : acToggleButton = 122 : acTabCtl = 123 : acPage = 124
    End Enum
    Public Enum AcFormOpenDataMode : acFormPropertySettings = -1 : End Enum
    Public Enum AcFormView : acNormal = 0 : acDesign = 1 : End Enum
    Public Enum AcModuleType : acStandardModule = 0 : acClassModule = 1 : End Enum
    Public Enum AcObjectType : acDefault = -1 : acForm = 2 : acReport = 3 : acMacro = 4 : acModule = 5 : End Enum
    Public Enum AcQuitOption : acQuitSaveAll = 1 : End Enum
    Public Enum AcSection
        acDetail = 0 : acHeader = 1 : acFooter = 2 : acPageHeader = 3 : acPageFooter = 4
        acGroupLevel1Header = 5 : acGroupLevel1Footer = 6 : acGroupLevel2Header = 7 : acGroupLevel2Footer = 8
    End Enum
    Public Enum AcView : acViewNormal = 0 : acViewDesign = 1 : acViewPreview = 2 : End Enum
    Public Enum AcWindowMode : acWindowNormal = 0 : acHidden = 1 : acIcon = 2 : End Enum

    <ComImport, Guid("68CCE6C0-6129-101B-AF4E-00AA003F0F07"), CoClass(GetType(ApplicationClass))>
    Public Interface Application
        ReadOnly Property Application As Application
        Sub CloseCurrentDatabase()
        ReadOnly Property CommandBars As Microsoft.Office.Core.CommandBars
        Function CreateControl(FormName As String, ControlType As AcControlType, Optional Section As AcSection = AcSection.acDetail, Optional Parent As Object = Nothing, Optional ColumnName As Object = Nothing, Optional Left As Object = Nothing, Optional Top As Object = Nothing, Optional Width As Object = Nothing, Optional Height As Object = Nothing) As Control
        Function CreateForm(Optional Database As Object = Nothing, Optional FormTemplate As Object = Nothing) As Form
        Function CurrentDb() As Dao.Database
        ReadOnly Property DBEngine As Dao.DBEngine
        ReadOnly Property DoCmd As DoCmd
        ReadOnly Property Forms As Forms
        ReadOnly Property Modules As Modules
        Sub OpenCurrentDatabase(filepath As String, Optional Exclusive As Boolean = False, Optional bstrPassword As String = "")
        Sub Quit(Optional [Option] As AcQuitOption = AcQuitOption.acQuitSaveAll)
        ReadOnly Property References As References
        Sub RefreshDatabaseWindow()
        ReadOnly Property Reports As Reports
        Sub RunCommand(Command As AcCommand)
        Property Visible As Boolean
    End Interface

    Public Interface DoCmd
        Sub Close(Optional ObjectType As AcObjectType = AcObjectType.acDefault, Optional ObjectName As Object = Nothing, Optional Save As AcCloseSave = AcCloseSave.acSavePrompt)
        Sub Echo(EchoOn As Object, Optional StatusBarText As Object = Nothing)
        Sub Hourglass(HourglassOn As Object)
        Sub Maximize()
        Sub Minimize()
        Sub OpenForm(FormName As Object, Optional View As AcFormView = AcFormView.acNormal, Optional FilterName As Object = Nothing, Optional WhereCondition As Object = Nothing, Optional DataMode As AcFormOpenDataMode = AcFormOpenDataMode.acFormPropertySettings, Optional WindowMode As AcWindowMode = AcWindowMode.acWindowNormal, Optional OpenArgs As Object = Nothing)
        Sub OpenModule(Optional ModuleName As Object = Nothing, Optional ProcedureName As Object = Nothing)
        Sub OpenReport(ReportName As Object, Optional View As AcView = AcView.acViewNormal, Optional FilterName As Object = Nothing, Optional WhereCondition As Object = Nothing, Optional WindowMode As AcWindowMode = AcWindowMode.acWindowNormal, Optional OpenArgs As Object = Nothing)
        Sub Restore()
        Sub RunCommand(Command As AcCommand)
        Sub SelectObject(ObjectType As AcObjectType, Optional ObjectName As Object = Nothing, Optional InDatabaseWindow As Object = Nothing)
        Sub SetWarnings(WarningsOn As Object)
    End Interface

    Public Interface Control
        Property ControlSource As String
        Property ControlType As Byte
        ReadOnly Property Controls As Controls
        Property Format As String
        Property Name As String
        ReadOnly Property Parent As Object
    End Interface

    Public Interface Controls : Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(Index As Object) As Object
    End Interface

    Public Interface OptionGroup
        Property BackColor As Integer
        ReadOnly Property Controls As Controls
        Property Enabled As Boolean
        Property Height As Short
        Property Left As Short
        Property Section As Short
        Property TabIndex As Short
        Property Tag As String
        Property Top As Short
        Property Visible As Boolean
        Property Width As Short
    End Interface

    Public Interface TabControl
        ReadOnly Property Pages As Pages
    End Interface

    Public Interface Page
        ReadOnly Property Controls As Controls
        Property Name As String
    End Interface

    Public Interface Pages : Inherits IEnumerable
        Default ReadOnly Property Item(Index As Object) As Page
    End Interface

    Public Interface Form
        Property BorderStyle As Byte
        Property Caption As String
        Property ControlBox As Boolean
        ReadOnly Property Controls As Controls
        Property DefaultView As Byte
        ReadOnly Property Form As Form
        Property HasModule As Boolean
        Property MinMaxButtons As Byte
        ReadOnly Property [Module] As [Module]
        Property Name As String
        Property RecordSource As String
        ReadOnly Property Section(Index As Object) As Section
        Property Tag As String
        Property Width As Short
        ReadOnly Property WindowHeight As Short
        ReadOnly Property WindowWidth As Short
    End Interface

    Public Interface Forms : Inherits IEnumerable
        Default ReadOnly Property Item(Index As Object) As Form
    End Interface

    Public Interface Report
        Property BorderStyle As Byte
        Property Caption As String
        Sub Close()
        ReadOnly Property Controls As Controls
        Property FontItalic As Boolean
        Property FontName As String
        Property FontSize As Short
        Property FontUnderline As Boolean
        Property FontWeight As Short
        Property GridX As Short
        Property GridY As Short
        ReadOnly Property GroupLevel(Index As Integer) As GroupLevel
        Property HelpContextId As Integer
        Property MinMaxButtons As Byte
        Property Name As String
        Property RecordSource As String
        ReadOnly Property Section(Index As Object) As Section
        Property Tag As String
        Property Width As Short
    End Interface

    Public Interface Reports : Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(Index As Object) As Report
    End Interface

    Public Interface Section
        Property BackColor As Integer
        ReadOnly Property Controls As Controls
        Property ForceNewPage As Byte
        Property Height As Short
        Property KeepTogether As Boolean
        Property Name As String
        Property SpecialEffect As Byte
        Property Visible As Boolean
    End Interface

    Public Interface GroupLevel
        Property ControlSource As String
        Property GroupHeader As Boolean
    End Interface

    Public Interface [Module]
        ReadOnly Property CountOfDeclarationLines As Integer
        ReadOnly Property CountOfLines As Integer
        ReadOnly Property Lines(Line As Integer, NumLines As Integer) As String
        ReadOnly Property Name As String
        ReadOnly Property Type As AcModuleType
    End Interface

    Public Interface Modules : Inherits IEnumerable
        Default ReadOnly Property Item(Index As Object) As [Module]
    End Interface

    Public Interface Reference
    End Interface

    Public Interface References : Inherits IEnumerable
        Function AddFromFile(FileName As String) As Reference
        Default ReadOnly Property Item(var As Object) As Reference
    End Interface

    ' Shared helpers. Fail makes the exception that reaches the caller as Err.Number = number
    ' (a COMException whose HRESULT is &H800A0000 Or number, as VBA errors come through COM).
    Friend Module StandIn
        Friend Function Fail(number As Integer, text As String) As COMException
            Return New COMException(text, &H800A0000 Or number)
        End Function

        Friend Function Same(a As String, b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Function Attr(e As XElement, name As String) As String
            Dim a = e.Attributes().FirstOrDefault(Function(x) Same(x.Name.LocalName, name))
            Return If(a Is Nothing, Nothing, a.Value)
        End Function

        Friend Function Child(parent As XElement, kind As String, name As Object) As XElement
            If parent Is Nothing OrElse name Is Nothing Then Return Nothing
            Return parent.Elements(kind).FirstOrDefault(Function(x) Same(Attr(x, "Name"), CStr(name)))
        End Function

        ' Every auto-property (backing field _Name) takes the attribute of that name,
        ' converted to its type; a String the file leaves out keeps its default or becomes "", other types keep their default.
        Friend Sub Fill(target As Object, e As XElement)
            Dim t = target.GetType()
            Do While t IsNot GetType(Object)
                For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    Dim v = If(f.Name.StartsWith("_"), Attr(e, f.Name.Substring(1)), Nothing)
                    If v IsNot Nothing OrElse (f.FieldType Is GetType(String) AndAlso f.Name.StartsWith("_") AndAlso f.GetValue(target) Is Nothing) Then f.SetValue(target, Conversions.ChangeType(If(v, ""), f.FieldType))
                Next
                t = t.BaseType
            Loop
        End Sub
    End Module

    ' A collection over a live list: Item by name (case-insensitive) or by 0-based index, For Each
    ' over a snapshot, an unknown key raising the collection's error number.
    Public Class StandInCollection(Of T)
        Implements IEnumerable
        Friend ReadOnly Source As Func(Of IList(Of T)), KeyOf As Func(Of T, String), MissingError As Integer, MissingText As String

        Friend Sub New(source As Func(Of IList(Of T)), keyOf As Func(Of T, String), missingError As Integer, missingText As String)
            Me.Source = source : Me.KeyOf = keyOf : Me.MissingError = missingError : Me.MissingText = missingText
        End Sub

        Friend Function ItemCount() As Integer
            Return Source().Count
        End Function

        Friend Function Find(key As Object) As T
            Dim items = Source()
            If TypeOf key Is String Then
                For Each x In items
                    If Same(KeyOf(x), CStr(key)) Then Return x
                Next
            ElseIf key IsNot Nothing AndAlso IsNumeric(key) AndAlso CInt(key) >= 0 AndAlso CInt(key) < items.Count Then
                Return items(CInt(key))
            End If
            Throw Fail(MissingError, Replace(MissingText, "|", CStr(key)))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of T)(Source()).GetEnumerator()
        End Function
    End Class

    ' Base of the objects read from an element: Properties("X") reads member or attribute X.
    Public Class StandInObject
        Friend E As XElement

        Public ReadOnly Property Properties As Dao.Properties
            Get
                Return New Dao.PropertiesClass(Me, E, 2455)
            End Get
        End Property
    End Class

    <ProgId("Access.Application")>
    Public Class ApplicationClass
        Implements Application
        Friend Db As Dao.DatabaseClass, Root As XElement, Selected As XElement
        Friend ReadOnly OpenForms As New List(Of FormClass), OpenReports As New List(Of ReportClass), OpenModules As New List(Of ModuleClass)
        Private hWnd As Integer
        Private ReadOnly Cmd As DoCmdClass, Bars As New Microsoft.Office.Core.CommandBarsClass, Engine As New Dao.DBEngineClass

        Public Sub New()
            Cmd = New DoCmdClass(Me)
            hWnd = Global.Win32.WindowsApi.RegisterWindow("OMain")
        End Sub

        ''' <summary>
        ''' Visible only stores the value in this stub, unlike Access, where setting it shows or
        ''' hides the application window.
        ''' </summary>
        Public Property Visible As Boolean Implements Application.Visible

        Public ReadOnly Property Application As Application Implements Application.Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property CommandBars As Microsoft.Office.Core.CommandBars Implements Application.CommandBars
            Get
                Return Bars
            End Get
        End Property

        Public ReadOnly Property DBEngine As Dao.DBEngine Implements Application.DBEngine
            Get
                Return Engine
            End Get
        End Property

        Public ReadOnly Property DoCmd As DoCmd Implements Application.DoCmd
            Get
                Return Cmd
            End Get
        End Property

        Public ReadOnly Property Forms As Forms Implements Application.Forms
            Get
                Return New FormsClass(Me)
            End Get
        End Property

        Public ReadOnly Property Reports As Reports Implements Application.Reports
            Get
                Return New ReportsClass(Me)
            End Get
        End Property

        Public ReadOnly Property Modules As Modules Implements Application.Modules
            Get
                Return New ModulesClass(Me)
            End Get
        End Property

        ''' <summary>
        ''' Gives Nothing in this stub, unlike Access, whose References property returns the
        ''' collection of the database's references; AddFromFile cannot be reached through it here.
        ''' </summary>
        Public ReadOnly Property References As References Implements Application.References
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads an XML file with a Database root in this stub instead of an Access database file,
        ''' and ignores Exclusive and bstrPassword, which Access uses to open the file exclusively
        ''' or with a password.
        ''' </summary>
        Public Sub OpenCurrentDatabase(filepath As String, Optional Exclusive As Boolean = False, Optional bstrPassword As String = "") Implements Application.OpenCurrentDatabase
            Dim doc As XDocument = Nothing
            Try
                doc = XDocument.Load(filepath)
            Catch ex As Exception
            End Try
            If doc Is Nothing OrElse doc.Root.Name.LocalName <> "Database" Then Throw Fail(7866, "Microsoft Access can't open the database because it is missing, or opened exclusively by another user, or it is not an ADP file.")
            ' An already open database is closed here without complaint, unlike Access, which
            ' raises an error when OpenCurrentDatabase is called while a database is still open.
            CloseCurrentDatabase()
            Root = doc.Root
            Db = New Dao.DatabaseClass(IO.Path.GetFullPath(filepath), Root)
        End Sub

        Public Sub CloseCurrentDatabase() Implements Application.CloseCurrentDatabase
            Db = Nothing : Root = Nothing : Selected = Nothing
            OpenForms.Clear() : OpenReports.Clear() : OpenModules.Clear()
        End Sub

        ''' <summary>
        ''' Only drops the loaded data and the registered window in this stub; the process keeps
        ''' running and Option is ignored, unlike Access, which saves as Option says and exits.
        ''' </summary>
        Public Sub Quit(Optional [Option] As AcQuitOption = AcQuitOption.acQuitSaveAll) Implements Application.Quit
            CloseCurrentDatabase()
            If hWnd <> 0 Then Global.Win32.WindowsApi.UnregisterWindow(hWnd)
            hWnd = 0
        End Sub

        ''' <summary>
        ''' Hands back the same Database object on every call in this stub, unlike Access, where
        ''' each CurrentDb call returns a new Database object.
        ''' </summary>
        Public Function CurrentDb() As Dao.Database Implements Application.CurrentDb
            Return Db
        End Function

        ''' <summary>
        ''' An empty body in this stub, unlike Access, which redraws the database window or
        ''' navigation pane.
        ''' </summary>
        Public Sub RefreshDatabaseWindow() Implements Application.RefreshDatabaseWindow
        End Sub

        Public Sub RunCommand(Command As AcCommand) Implements Application.RunCommand
            ' Every command other than acCmdConvertMacrosToVisualBasic is ignored here, unlike
            ' Access, which carries out the command given, for example hiding the window for
            ' acCmdWindowHide or maximizing it for acCmdAppMaximize.
            If Command <> AcCommand.acCmdConvertMacrosToVisualBasic Then Return
            If Selected Is Nothing OrElse Selected.Name.LocalName <> "Macro" Then Throw Fail(2046, "The command or action 'ConvertMacrosToVisualBasic' isn't available now.")
            Dim macro = Attr(Selected, "Name"), name = "Converted Macro- " & macro
            Dim code As New Text.StringBuilder("Option Compare Database" & vbCrLf & "Option Explicit" & vbCrLf & vbCrLf & "Function " & Regex.Replace(macro, "\W", "_") & "()" & vbCrLf)
            For Each a In Selected.Elements("Action")
                code.Append("    DoCmd." & Attr(a, "Name") & If(String.IsNullOrEmpty(Attr(a, "Arguments")), "", " " & Attr(a, "Arguments")) & vbCrLf)
            Next
            code.Append("End Function")
            Dim old = Child(Root, "Module", name)
            If old IsNot Nothing Then old.Remove()
            Root.Add(New XElement("Module", New XAttribute("Name", name), New XAttribute("Type", 0), New XAttribute("DateCreated", Now.ToString("s")), code.ToString()))
            OpenModules.RemoveAll(Function(m) Same(m.Name, name))
            OpenModules.Add(New ModuleClass(name, AcModuleType.acStandardModule, code.ToString()))
        End Sub

        ' CreateForm, CreateControl, References and GroupLevel are used only by routines that no job
        ' reaches.
        Public Function CreateForm(Optional Database As Object = Nothing, Optional FormTemplate As Object = Nothing) As Form Implements Application.CreateForm
            ' Gives Nothing in this stub, unlike Access, where CreateForm makes a new form, opens
            ' it in design view and returns it.
            Return Nothing
        End Function

        Public Function CreateControl(FormName As String, ControlType As AcControlType, Optional Section As AcSection = AcSection.acDetail, Optional Parent As Object = Nothing, Optional ColumnName As Object = Nothing, Optional Left As Object = Nothing, Optional Top As Object = Nothing, Optional Width As Object = Nothing, Optional Height As Object = Nothing) As Control Implements Application.CreateControl
            ' Gives Nothing in this stub, unlike Access, where CreateControl adds a control of
            ' ControlType to a form open in design view and returns that control.
            Return Nothing
        End Function
    End Class

    Public Class DoCmdClass
        Implements DoCmd
        Private ReadOnly App As ApplicationClass

        Friend Sub New(app As ApplicationClass)
            Me.App = app
        End Sub

        ''' <summary>
        ''' View, FilterName, WhereCondition, DataMode, WindowMode and OpenArgs are all ignored
        ''' here; the form is only added to the open list. Access uses them to choose the view,
        ''' filter the records, set the editing mode and window and pass OpenArgs.
        ''' </summary>
        Public Sub OpenForm(FormName As Object, Optional View As AcFormView = AcFormView.acNormal, Optional FilterName As Object = Nothing, Optional WhereCondition As Object = Nothing, Optional DataMode As AcFormOpenDataMode = AcFormOpenDataMode.acFormPropertySettings, Optional WindowMode As AcWindowMode = AcWindowMode.acWindowNormal, Optional OpenArgs As Object = Nothing) Implements DoCmd.OpenForm
            Dim el = Child(App.Root, "Form", FormName)
            If el Is Nothing Then Throw Fail(2102, "The form name '" & CStr(FormName) & "' is misspelled or refers to a form that doesn't exist.")
            If Not App.OpenForms.Exists(Function(f) f.E Is el) Then App.OpenForms.Add(New FormClass(App, el, Nothing))
        End Sub

        Public Sub OpenReport(ReportName As Object, Optional View As AcView = AcView.acViewNormal, Optional FilterName As Object = Nothing, Optional WhereCondition As Object = Nothing, Optional WindowMode As AcWindowMode = AcWindowMode.acWindowNormal, Optional OpenArgs As Object = Nothing) Implements DoCmd.OpenReport
            Dim el = Child(App.Root, "Report", ReportName)
            If el Is Nothing Then Throw Fail(2103, "The report name '" & CStr(ReportName) & "' you entered in either the property sheet or macro is misspelled or refers to a report that doesn't exist.")
            ' acViewNormal writes a line to the console and leaves the report out of the open
            ' list, unlike Access, which sends the report straight to the printer.
            If View = AcView.acViewNormal Then
                Console.Out.WriteLine(Attr(el, "Name") & ": printed")
                Return
            End If
            ' Print preview here is only a console line plus an entry in the open list, unlike
            ' Access, which opens a preview window; FilterName, WhereCondition, WindowMode and
            ' OpenArgs are ignored.
            If View = AcView.acViewPreview Then Console.Out.WriteLine(Attr(el, "Name") & ": print preview")
            If Not App.OpenReports.Exists(Function(r) r.E Is el) Then App.OpenReports.Add(New ReportClass(App, el))
        End Sub

        ''' <summary>
        ''' ProcedureName is ignored here, unlike Access, which opens the module in the Visual Basic
        ''' editor at that procedure.
        ''' </summary>
        Public Sub OpenModule(Optional ModuleName As Object = Nothing, Optional ProcedureName As Object = Nothing) Implements DoCmd.OpenModule
            Dim el = Child(App.Root, "Module", ModuleName)
            If el Is Nothing Then Throw Fail(2516, "Microsoft Access can't find the module '" & CStr(ModuleName) & "'.")
            If Not App.OpenModules.Exists(Function(m) Same(m.Name, Attr(el, "Name"))) Then App.OpenModules.Add(New ModuleClass(Attr(el, "Name"), CType(Conversions.ToInteger(If(Attr(el, "Type"), "0")), AcModuleType), el.Value))
        End Sub

        Public Sub Close(Optional ObjectType As AcObjectType = AcObjectType.acDefault, Optional ObjectName As Object = Nothing, Optional Save As AcCloseSave = AcCloseSave.acSavePrompt) Implements DoCmd.Close
            ' An omitted ObjectName matches no open object, so nothing is closed, unlike Access,
            ' where Close without arguments closes the active window. Save is ignored, since
            ' nothing is written back to the file.
            Dim name = CStr(ObjectName)
            If ObjectType = AcObjectType.acForm OrElse ObjectType = AcObjectType.acDefault Then App.OpenForms.RemoveAll(Function(f) Same(f.Name, name))
            If ObjectType = AcObjectType.acReport OrElse ObjectType = AcObjectType.acDefault Then App.OpenReports.RemoveAll(Function(r) Same(r.Name, name))
            If ObjectType = AcObjectType.acModule OrElse ObjectType = AcObjectType.acDefault Then App.OpenModules.RemoveAll(Function(m) Same(m.Name, name))
        End Sub

        Public Sub SelectObject(ObjectType As AcObjectType, Optional ObjectName As Object = Nothing, Optional InDatabaseWindow As Object = Nothing) Implements DoCmd.SelectObject
            ' Only forms, reports, macros and modules can be selected here; any other object type
            ' gives Nothing from Choose and raises 2544, unlike Access, which also selects tables,
            ' queries and other object types. InDatabaseWindow is ignored.
            Dim kind = Choose(ObjectType - 1, "Form", "Report", "Macro", "Module")
            Dim el = If(kind Is Nothing, Nothing, Child(App.Root, CStr(kind), ObjectName))
            If el Is Nothing Then Throw Fail(2544, "Microsoft Access can't find the " & CStr(ObjectName) & " you referenced in the Object Name argument.")
            App.Selected = el
        End Sub

        Public Sub RunCommand(Command As AcCommand) Implements DoCmd.RunCommand
            App.RunCommand(Command)
        End Sub

        ''' <summary>
        ''' An empty body in this stub, unlike Access, where Echo turns screen updating on or off
        ''' and can set the status bar text.
        ''' </summary>
        Public Sub Echo(EchoOn As Object, Optional StatusBarText As Object = Nothing) Implements DoCmd.Echo
        End Sub

        ''' <summary>
        ''' An empty body in this stub, unlike Access, where SetWarnings turns its confirmation
        ''' messages on or off.
        ''' </summary>
        Public Sub SetWarnings(WarningsOn As Object) Implements DoCmd.SetWarnings
        End Sub

        ''' <summary>
        ''' An empty body in this stub, unlike Access, where Hourglass switches the mouse pointer to
        ''' an hourglass and back.
        ''' </summary>
        Public Sub Hourglass(HourglassOn As Object) Implements DoCmd.Hourglass
        End Sub

        ''' <summary>
        ''' Maximize, Minimize and Restore do nothing in this stub, unlike Access, where they resize
        ''' the active window.
        ''' </summary>
        Public Sub Maximize() Implements DoCmd.Maximize
        End Sub

        Public Sub Minimize() Implements DoCmd.Minimize
        End Sub

        Public Sub Restore() Implements DoCmd.Restore
        End Sub
    End Class

    ' A form or report read from its element: sections, and every control in document order
    ' (Access's Controls of a form or section hold the controls inside groups and pages too).
    Public Class DesignObject
        Inherits StandInObject
        Friend ReadOnly App As ApplicationClass, ParentForm As DesignObject
        Friend ReadOnly All As New List(Of ControlClass), Sections As New List(Of SectionClass)
        Private Shared ReadOnly ClassOf As New Dictionary(Of Integer, Type) From {
            {AcControlType.acLabel, GetType(LabelClass)}, {AcControlType.acRectangle, GetType(RectangleClass)}, {AcControlType.acLine, GetType(LineClass)}, {AcControlType.acImage, GetType(ImageClass)},
            {AcControlType.acCommandButton, GetType(CommandButtonClass)}, {AcControlType.acOptionButton, GetType(OptionButtonClass)}, {AcControlType.acCheckBox, GetType(CheckBoxClass)}, {AcControlType.acOptionGroup, GetType(OptionGroupClass)},
            {AcControlType.acBoundObjectFrame, GetType(BoundObjectFrameClass)}, {AcControlType.acTextBox, GetType(TextBoxClass)}, {AcControlType.acListBox, GetType(ListBoxClass)}, {AcControlType.acComboBox, GetType(ComboBoxClass)},
            {AcControlType.acSubform, GetType(SubFormClass)}, {AcControlType.acObjectFrame, GetType(ObjectFrameClass)}, {AcControlType.acPageBreak, GetType(PageBreakClass)}, {AcControlType.acCustomControl, GetType(CustomControlClass)},
            {AcControlType.acToggleButton, GetType(ToggleButtonClass)}, {AcControlType.acTabCtl, GetType(TabControlClass)}, {AcControlType.acPage, GetType(PageClass)}}

        Friend Sub New(app As ApplicationClass, el As XElement, parentForm As DesignObject)
            Me.App = app : E = el : Me.ParentForm = parentForm
            For Each s In el.Elements("Section")
                Dim sec As New SectionClass(Me, s)
                Sections.Add(sec)
                For Each c In s.Elements("Control")
                    AddControl(c, Me, sec.Index, Nothing)
                Next
            Next
        End Sub

        Friend Function AddControl(el As XElement, parent As Object, section As Short, siblings As List(Of ControlClass)) As ControlClass
            Dim t As Type = Nothing
            ClassOf.TryGetValue(Conversions.ToInteger(If(Attr(el, "ControlType"), "0")), t)
            Dim ctl = CType(Activator.CreateInstance(If(t, GetType(ControlClass))), ControlClass)
            ctl.Init(Me, el, parent, section)
            All.Add(ctl)
            If siblings IsNot Nothing Then siblings.Add(ctl)
            For Each c In el.Elements("Control")
                AddControl(c, ctl, section, ctl.Children)
            Next
            Return ctl
        End Function

        Friend Function SectionAt(index As Object) As Section
            For Each s In Sections
                If If(TypeOf index Is String AndAlso Not IsNumeric(index), Same(s.Name, CStr(index)), s.Index = CInt(index)) Then Return s
            Next
            Throw Fail(2462, "The section number you entered is invalid.")
        End Function

        Public ReadOnly Property Controls As Controls
            Get
                Return New ControlsClass(Function() All)
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                If ParentForm Is Nothing Then Throw Fail(2452, "The expression you entered has an invalid reference to the Parent property.")
                Return ParentForm
            End Get
        End Property

        Public ReadOnly Property Left As Short
            Get
                Throw Fail(2465, "Microsoft Access can't find the field 'Left' referred to in your expression.")
            End Get
        End Property

        Public ReadOnly Property ControlType As Byte
            Get
                Throw Fail(2465, "Microsoft Access can't find the field 'ControlType' referred to in your expression.")
            End Get
        End Property
    End Class

    Public Class FormClass
        Inherits DesignObject
        Implements Form
        Private Code As ModuleClass

        Friend Sub New(app As ApplicationClass, el As XElement, parentForm As DesignObject)
            MyBase.New(app, el, parentForm)
            Fill(Me, el)
            If Attr(el, "HasModule") Is Nothing Then HasModule = el.Element("Module") IsNot Nothing
        End Sub

        Public Property BorderStyle As Byte Implements Form.BorderStyle
        Public Property Caption As String Implements Form.Caption
        Public Property ControlBox As Boolean Implements Form.ControlBox
        Public Property DefaultView As Byte Implements Form.DefaultView
        Public Property HasModule As Boolean Implements Form.HasModule
        Public Property MinMaxButtons As Byte Implements Form.MinMaxButtons
        Public Property Name As String Implements Form.Name
        Public Property RecordSource As String Implements Form.RecordSource
        Public Property Tag As String Implements Form.Tag
        Public Property Width As Short Implements Form.Width
        Public ReadOnly Property WindowHeight As Short Implements Form.WindowHeight
        Public ReadOnly Property WindowWidth As Short Implements Form.WindowWidth

        Private ReadOnly Property FormControls As Controls Implements Form.Controls
            Get
                Return Controls
            End Get
        End Property

        Public ReadOnly Property Form As Form Implements Form.Form
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Section(Index As Object) As Section Implements Form.Section
            Get
                Return SectionAt(Index)
            End Get
        End Property

        Public ReadOnly Property [Module] As [Module] Implements Form.Module
            Get
                If Code Is Nothing Then Code = New ModuleClass("Form_" & Name, AcModuleType.acClassModule, If(E.Element("Module") Is Nothing, "", E.Element("Module").Value))
                Return Code
            End Get
        End Property
    End Class

    Public Class ReportClass
        Inherits DesignObject
        Implements Report

        Friend Sub New(app As ApplicationClass, el As XElement)
            MyBase.New(app, el, Nothing)
            Fill(Me, el)
        End Sub

        Public Property BorderStyle As Byte Implements Report.BorderStyle
        Public Property Caption As String Implements Report.Caption
        Public Property FontItalic As Boolean Implements Report.FontItalic
        Public Property FontName As String Implements Report.FontName
        Public Property FontSize As Short Implements Report.FontSize
        Public Property FontUnderline As Boolean Implements Report.FontUnderline
        Public Property FontWeight As Short Implements Report.FontWeight
        Public Property GridX As Short Implements Report.GridX
        Public Property GridY As Short Implements Report.GridY
        Public Property HelpContextId As Integer Implements Report.HelpContextId
        Public Property MinMaxButtons As Byte Implements Report.MinMaxButtons
        Public Property Name As String Implements Report.Name
        Public Property RecordSource As String Implements Report.RecordSource
        Public Property Tag As String Implements Report.Tag
        Public Property Width As Short Implements Report.Width

        Private ReadOnly Property ReportControls As Controls Implements Report.Controls
            Get
                Return Controls
            End Get
        End Property

        Public ReadOnly Property Section(Index As Object) As Section Implements Report.Section
            Get
                Return SectionAt(Index)
            End Get
        End Property

        Public ReadOnly Property GroupLevel(Index As Integer) As GroupLevel Implements Report.GroupLevel
            Get
                ' Gives Nothing in this stub, unlike Access, whose GroupLevel property returns the
                ' report's group level at that index.
                Return Nothing
            End Get
        End Property

        Public Sub Close() Implements Report.Close
            App.DoCmd.Close(AcObjectType.acReport, Name)
        End Sub
    End Class

    Public Class SectionClass
        Inherits StandInObject
        Implements Section
        Friend ReadOnly Owner As DesignObject, Index As Short

        Friend Sub New(owner As DesignObject, el As XElement)
            Me.Owner = owner : E = el
            Index = Conversions.ToShort(If(Attr(el, "Index"), "0"))
            Fill(Me, el)
        End Sub

        Public Property BackColor As Integer Implements Section.BackColor
        Public Property ForceNewPage As Byte Implements Section.ForceNewPage
        Public Property Height As Short Implements Section.Height
        Public Property KeepTogether As Boolean Implements Section.KeepTogether
        Public Property Name As String Implements Section.Name
        Public Property SpecialEffect As Byte Implements Section.SpecialEffect
        Public Property Visible As Boolean = True Implements Section.Visible

        Public ReadOnly Property Controls As Controls Implements Section.Controls
            Get
                Return New ControlsClass(Function() Owner.All.FindAll(Function(c) c.Section = Index))
            End Get
        End Property
    End Class

    ' Every control type: all the members the program reads late bound, one auto-property each
    ' (filled from the element's attributes). A tab control's children are its pages.
    Public Class ControlClass
        Inherits StandInObject
        Implements Control, OptionGroup, TabControl, Page
        Friend Owner As DesignObject, ParentObject As Object, SubForm As FormClass
        Friend ReadOnly Children As New List(Of ControlClass)

        Friend Sub Init(owner As DesignObject, el As XElement, parent As Object, section As Short)
            Me.Owner = owner : E = el : ParentObject = parent
            Fill(Me, el)
            Me.Section = section
        End Sub

        Public Property Name As String Implements Control.Name, Page.Name
        Public Property ControlType As Byte Implements Control.ControlType
        Public Property ControlSource As String Implements Control.ControlSource
        Public Property Format As String Implements Control.Format
        Public Property Section As Short Implements OptionGroup.Section
        Public Property Left As Short Implements OptionGroup.Left
        Public Property Top As Short Implements OptionGroup.Top
        Public Property Width As Short Implements OptionGroup.Width
        Public Property Height As Short Implements OptionGroup.Height
        Public Property Visible As Boolean = True Implements OptionGroup.Visible
        Public Property Enabled As Boolean = True Implements OptionGroup.Enabled
        Public Property TabIndex As Short Implements OptionGroup.TabIndex
        Public Property TabStop As Boolean = True
        Public Property Tag As String Implements OptionGroup.Tag
        Public Property BackColor As Integer Implements OptionGroup.BackColor
        Public Property BackStyle As Byte
        Public Property ForeColor As Integer
        Public Property BorderColor As Integer
        Public Property BorderStyle As Byte
        Public Property BorderWidth As Byte
        Public Property SpecialEffect As Byte
        Public Property Caption As String
        Public Property Text As String
        Public Property TextAlign As Byte
        Public Property ToolTipText As String
        Public Property Picture As String = "(none)"
        Public Property OptionValue As Integer
        Public Property ImeMode As Byte
        Public Property FontName As String
        Public Property FontSize As Short
        Public Property FontWeight As Short
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean
        Public Property FontUnderline As Boolean
        Public Property FontStrikethru As Boolean
        Public Property SourceObject As String
        Public Property SourceDoc As String
        Public Property SourceItem As String
        Public Property [Class] As String
        Public Property OLEClass As String
        Public Property OLETypeAllowed As Byte
        Public Property SizeMode As Byte
        Public Property DisplayType As Byte
        Public Property AutoActivate As Byte
        Public Property Verb As Integer
        Public Property HelpContextID As Integer
        Public Property FileName As String
        Public Property MaxFileSize As Integer
        Public Property Color As Integer
        Public Property PrinterDefault As Boolean
        Public Property DefaultExt As String
        Public Property Filter As String
        Public Property FilterIndex As Integer
        Public Property InitDir As String
        Public Property Copies As Integer
        Public Property Flags As Integer
        Public Property FromPage As Integer
        Public Property ToPage As Integer
        Public Property Max As Integer
        Public Property Min As Integer
        Public Property HelpFile As String
        Public Property HelpCommand As Integer
        Public Property HelpContext As Integer
        Public Property HelpKey As String
        Public Property AllowAddNew As Boolean
        Public Property AllowArrows As Boolean
        Public Property AllowDelete As Boolean
        Public Property AllowUpdate As Boolean
        Public Property ColumnHeaders As Boolean
        Public Property DefColWidth As Integer
        Public Property HeadFont As String
        Public Property HeadLines As Integer
        Public Property RightToLeft As Boolean
        Public Property RowDividerStyle As Integer
        Public Property RowHeight As Integer
        Public Property TabAcrossSplits As Boolean
        Public Property TabAction As Integer
        Public Property WrapCellPointer As Boolean
        Public Property ImageWidth As Integer
        Public Property ImageHeight As Integer
        Public Property UseMaskColor As Boolean
        Public Property MultiSelect As Boolean
        Public Property OLEDragMode As Integer
        Public Property OLEDropMode As Integer
        Public Property Sorted As Boolean
        Public Property SortKey As Integer
        Public Property SortOrder As Integer
        Public Property View As Integer
        Public Property MousePointer As Integer
        Public Property BulletIndent As Integer
        Public Property DisableNoScroll As Boolean
        Public Property HideSelection As Boolean
        Public Property MaxLength As Integer
        Public Property MultiLine As Boolean
        Public Property RightMargin As Integer
        Public Property ScrollBars As Integer
        Public Property MultiRow As Boolean
        Public Property ShowTips As Boolean
        Public Property Style As Integer
        Public Property TabFixedHeight As Integer
        Public Property TabFixedWidth As Integer
        Public Property TabWidthStyle As Integer
        Public Property Indentation As Integer
        Public Property LabelEdit As Integer
        Public Property LineStyle As Integer
        Public Property PathSeparator As String

        Public ReadOnly Property Parent As Object Implements Control.Parent
            Get
                Return ParentObject
            End Get
        End Property

        Public ReadOnly Property Controls As Controls Implements Control.Controls, OptionGroup.Controls, Page.Controls
            Get
                Return New ControlsClass(Function() Children)
            End Get
        End Property

        Public ReadOnly Property Pages As Pages Implements TabControl.Pages
            Get
                Return New PagesClass(Function() Children.FindAll(Function(c) c.ControlType = AcControlType.acPage))
            End Get
        End Property

        Public ReadOnly Property Form As Form
            Get
                If SubForm Is Nothing Then
                    Dim el = Child(Owner.App.Root, "Form", Regex.Replace(SourceObject, "^Form\.", ""))
                    If el Is Nothing Then Throw Fail(2455, "You entered an expression that has an invalid reference to the property Form/Report.")
                    SubForm = New FormClass(Owner.App, el, Owner)
                End If
                Return SubForm
            End Get
        End Property
    End Class

    Public Class LabelClass : Inherits ControlClass : End Class
    Public Class RectangleClass : Inherits ControlClass : End Class
    Public Class LineClass : Inherits ControlClass : End Class
    Public Class ImageClass : Inherits ControlClass : End Class
    Public Class CommandButtonClass : Inherits ControlClass : End Class
    Public Class OptionButtonClass : Inherits ControlClass : End Class
    Public Class CheckBoxClass : Inherits ControlClass : End Class
    Public Class OptionGroupClass : Inherits ControlClass : End Class
    Public Class BoundObjectFrameClass : Inherits ControlClass : End Class
    Public Class TextBoxClass : Inherits ControlClass : End Class
    Public Class ListBoxClass : Inherits ControlClass : End Class
    Public Class ComboBoxClass : Inherits ControlClass : End Class
    Public Class SubFormClass : Inherits ControlClass : End Class
    Public Class ObjectFrameClass : Inherits ControlClass : End Class
    Public Class PageBreakClass : Inherits ControlClass : End Class
    Public Class CustomControlClass : Inherits ControlClass : End Class
    Public Class ToggleButtonClass : Inherits ControlClass : End Class
    Public Class TabControlClass : Inherits ControlClass : End Class
    Public Class PageClass : Inherits ControlClass : End Class

    ' A module's text as lines; the declarations end at the first Sub, Function or Property line.
    Public Class ModuleClass
        Implements [Module]
        Private ReadOnly Text As String()

        Friend Sub New(name As String, type As AcModuleType, code As String)
            Me.Name = name : Me.Type = type
            code = Regex.Replace(code, "^\r?\n", "").TrimEnd()
            Text = If(code = "", New String() {}, code.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
        End Sub

        Public ReadOnly Property Name As String Implements [Module].Name
        Public ReadOnly Property Type As AcModuleType Implements [Module].Type

        Public ReadOnly Property CountOfLines As Integer Implements [Module].CountOfLines
            Get
                Return Text.Length
            End Get
        End Property

        Public ReadOnly Property CountOfDeclarationLines As Integer Implements [Module].CountOfDeclarationLines
            Get
                Dim i = Array.FindIndex(Text, Function(l) Regex.IsMatch(l, "^\s*((Public|Private|Friend|Static)\s+)*(Sub|Function|Property)\s", RegexOptions.IgnoreCase))
                Return If(i < 0, Text.Length, i)
            End Get
        End Property

        Public ReadOnly Property Lines(Line As Integer, NumLines As Integer) As String Implements [Module].Lines
            Get
                Return String.Join(vbCrLf, Enumerable.Range(Line, Math.Max(NumLines, 0)).Select(Function(i) If(i >= 1 AndAlso i <= Text.Length, Text(i - 1), "")))
            End Get
        End Property
    End Class

    Public Class ControlsClass
        Inherits StandInCollection(Of ControlClass)
        Implements Controls

        Friend Sub New(source As Func(Of IList(Of ControlClass)))
            MyBase.New(source, Function(c) c.Name, 2465, "Microsoft Access can't find the field '|' referred to in your expression.")
        End Sub

        Public ReadOnly Property Count As Integer Implements Controls.Count
            Get
                Return ItemCount()
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Object Implements Controls.Item
            Get
                Return Find(Index)
            End Get
        End Property
    End Class

    Public Class PagesClass
        Inherits StandInCollection(Of ControlClass)
        Implements Pages

        Friend Sub New(source As Func(Of IList(Of ControlClass)))
            MyBase.New(source, Function(c) c.Name, 2465, "Microsoft Access can't find the field '|' referred to in your expression.")
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return ItemCount()
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Page Implements Pages.Item
            Get
                Return Find(Index)
            End Get
        End Property
    End Class

    Public Class FormsClass
        Inherits StandInCollection(Of FormClass)
        Implements Forms

        Friend Sub New(app As ApplicationClass)
            MyBase.New(Function() app.OpenForms, Function(f) f.Name, 2450, "Microsoft Access can't find the form '|' referred to in a macro expression or Visual Basic code.")
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Form Implements Forms.Item
            Get
                Return Find(Index)
            End Get
        End Property
    End Class

    Public Class ReportsClass
        Inherits StandInCollection(Of ReportClass)
        Implements Reports

        Friend Sub New(app As ApplicationClass)
            MyBase.New(Function() app.OpenReports, Function(r) r.Name, 2451, "Microsoft Access can't find the report '|' referred to in a macro expression or Visual Basic code.")
        End Sub

        Public ReadOnly Property Count As Integer Implements Reports.Count
            Get
                Return ItemCount()
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Report Implements Reports.Item
            Get
                Return Find(Index)
            End Get
        End Property
    End Class

    Public Class ModulesClass
        Inherits StandInCollection(Of ModuleClass)
        Implements Modules

        Friend Sub New(app As ApplicationClass)
            MyBase.New(Function() app.OpenModules, Function(m) m.Name, 7961, "Microsoft Access can't find the module '|' referred to in a macro expression or Visual Basic code.")
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As [Module] Implements Modules.Item
            Get
                Return Find(Index)
            End Get
        End Property
    End Class

End Namespace
