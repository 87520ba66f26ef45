' Stand-in for DAO as reached through Access (Microsoft.Office.Interop.Access.Dao, the program's
' alias dao). This is not the real library: it is a plain stand-in that reads the stand-in database
' XML file (README.md) through the Access stand-in, with only the types and members the
' program uses. The collections are live views of the file's elements.
Option Infer On

Imports System.Linq
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Access.Dao

    Public Enum RecordsetTypeEnum : dbOpenDynaset = 2 : dbOpenSnapshot = 4 : End Enum
    Public Enum DataTypeEnum
        dbBoolean = 1 : dbByte = 2 : dbInteger = 3 : dbLong = 4 : dbCurrency = 5 : dbDouble = 7 : dbDate = 8 : dbText = 10
        dbMemo = 12 : dbGUID = 15 : dbVarBinary = 17 : dbChar = 18 : dbNumeric = 19 : dbDecimal = 20 : dbTime = 22 : dbTimeStamp = 23
    End Enum

    <ComImport, Guid("00000021-0000-0010-8000-00AA006D2EA4"), CoClass(GetType(DBEngineClass))>
    Public Interface DBEngine
        ReadOnly Property Errors As Errors
    End Interface

    Public Interface Database
        ReadOnly Property Containers As Containers
        Function CreateQueryDef(Optional Name As Object = Nothing, Optional SQLText As Object = Nothing) As QueryDef
        ReadOnly Property Name As String
        Function OpenRecordset(Name As String, Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset
        ReadOnly Property Properties As Properties
        ReadOnly Property QueryDefs As QueryDefs
        ReadOnly Property Relations As Relations
        ReadOnly Property TableDefs As TableDefs
        ReadOnly Property Version As String
    End Interface

    Public Interface Connection
    End Interface

    Public Interface Containers : Inherits IEnumerable
        Default ReadOnly Property Item(Item_ As Object) As Container
    End Interface

    Public Interface Container
        ReadOnly Property Documents As Documents
    End Interface

    Public Interface Documents : Inherits IEnumerable
        ReadOnly Property Count As Short
        Default ReadOnly Property Item(Item_ As Object) As Document
    End Interface

    Public Interface Document
        ReadOnly Property DateCreated As Object
        ReadOnly Property Name As String
        ReadOnly Property Properties As Properties
    End Interface

    Public Interface Errors : Inherits IEnumerable
        ReadOnly Property Count As Integer
    End Interface

    Public Interface [Error]
        ReadOnly Property Description As String
        ReadOnly Property Number As Integer
    End Interface

    Public Interface Field
        Property ForeignName As String
        Property Name As String
        Property Size As Integer
        ReadOnly Property SourceTable As String
        Property Type As Short
        Property Value As Object
    End Interface

    Public Interface Fields : Inherits IEnumerable
        ReadOnly Property Count As Short
        Default ReadOnly Property Item(Item_ As Object) As Field
    End Interface

    Public Interface Parameter
        Property Type As Short
        Property Value As Object
    End Interface

    Public Interface Parameters : Inherits IEnumerable
        ReadOnly Property Count As Short
        Default ReadOnly Property Item(Item_ As Object) As Parameter
    End Interface

    Public Interface Properties : Inherits IEnumerable
        ReadOnly Property Count As Short
        Default ReadOnly Property Item(Item_ As Object) As [Property]
    End Interface

    Public Interface [Property]
        Property Value As Object
    End Interface

    Public Interface QueryDef
        Sub Close()
        ReadOnly Property DateCreated As Object
        Property Name As String
        Function OpenRecordset(Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset
        ReadOnly Property Parameters As Parameters
        Property SQL As String
    End Interface

    Public Interface QueryDefs : Inherits IEnumerable
        ReadOnly Property Count As Short
        Default ReadOnly Property Item(Item_ As Object) As QueryDef
        Sub Refresh()
    End Interface

    Public Interface Recordset
        Sub Close()
        ReadOnly Property Fields As Fields
    End Interface

    Public Interface Relation
        ReadOnly Property Fields As Fields
        Property ForeignTable As String
        Property Name As String
        Property Table As String
    End Interface

    Public Interface Relations : Inherits IEnumerable
    End Interface

    Public Interface TableDef
        ReadOnly Property Fields As Fields
        Property Name As String
    End Interface

    Public Interface TableDefs : Inherits IEnumerable
        Default ReadOnly Property Item(Item_ As Object) As TableDef
    End Interface

    Public Class DBEngineClass
        Implements DBEngine

        ' Errors, TableDefs, Relations, CreateQueryDef, OpenRecordset and Parameters are used only by
        ' routines that no job reaches.
        Public ReadOnly Property Errors As Errors Implements DBEngine.Errors
            Get
                ' Gives Nothing, unlike DAO, whose DBEngine.Errors is always a collection (empty
                ' when no error is pending), so Count or For Each on it fails here.
                Return Nothing
            End Get
        End Property
    End Class

    ' The open database: Name is the file's full path; Version and the Database element's
    ' attributes are its properties (a missing one raises 3270).
    Public Class DatabaseClass
        Implements Database
        Friend ReadOnly Root As XElement

        Friend Sub New(path As String, root As XElement)
            Name = path : Me.Root = root
        End Sub

        Public ReadOnly Property Name As String Implements Database.Name

        Public ReadOnly Property Version As String Implements Database.Version
            Get
                Return If(Attr(Root, "Version"), "")
            End Get
        End Property

        Public ReadOnly Property Properties As Properties Implements Database.Properties
            Get
                Return New PropertiesClass(Me, Root, 3270)
            End Get
        End Property

        Public ReadOnly Property Containers As Containers Implements Database.Containers
            Get
                Return New ContainersClass(Root)
            End Get
        End Property

        Public ReadOnly Property QueryDefs As QueryDefs Implements Database.QueryDefs
            Get
                Return New QueryDefsClass(Root)
            End Get
        End Property

        Public ReadOnly Property TableDefs As TableDefs Implements Database.TableDefs
            Get
                ' TableDefs, Relations, CreateQueryDef and OpenRecordset all give Nothing in this
                ' stub, where DAO gives a collection, a new QueryDef or an open Recordset, so any
                ' use of the result fails with a null reference.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Relations As Relations Implements Database.Relations
            Get
                Return Nothing
            End Get
        End Property

        Public Function CreateQueryDef(Optional Name As Object = Nothing, Optional SQLText As Object = Nothing) As QueryDef Implements Database.CreateQueryDef
            Return Nothing
        End Function

        Public Function OpenRecordset(Name As String, Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset Implements Database.OpenRecordset
            Return Nothing
        End Function
    End Class

    ' Containers "Forms", "Modules", "Reports", "Scripts": the Form, Module, Report, Macro elements.
    Public Class ContainersClass
        Inherits StandInCollection(Of ContainerClass)
        Implements Containers

        Friend Sub New(root As XElement)
            ' Only these four containers are held; a DAO database opened through Access also has
            ' others, such as Databases, Tables and Relationships, which raise 3265 here instead
            ' of being found.
            MyBase.New(Function() {New ContainerClass(root, "Forms", "Form"), New ContainerClass(root, "Modules", "Module"), New ContainerClass(root, "Reports", "Report"), New ContainerClass(root, "Scripts", "Macro")}, Function(c) c.Name, 3265, "Item not found in this collection.")
        End Sub

        Default Public ReadOnly Property Item(Item_ As Object) As Container Implements Containers.Item
            Get
                Return Find(Item_)
            End Get
        End Property
    End Class

    Public Class ContainerClass
        Implements Container
        Private ReadOnly Root As XElement, Kind As String

        Friend Sub New(root As XElement, name As String, kind As String)
            Me.Root = root : Me.Name = name : Me.Kind = kind
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property Documents As Documents Implements Container.Documents
            Get
                Return New DocumentsClass(Function() Root.Elements(Kind).Select(Function(e) New DocumentClass(e)).ToList())
            End Get
        End Property
    End Class

    Public Class DocumentsClass
        Inherits StandInCollection(Of DocumentClass)
        Implements Documents

        Friend Sub New(source As Func(Of IList(Of DocumentClass)))
            MyBase.New(source, Function(d) d.Name, 3265, "Item not found in this collection.")
        End Sub

        Public ReadOnly Property Count As Short Implements Documents.Count
            Get
                Return CShort(ItemCount())
            End Get
        End Property

        Default Public ReadOnly Property Item(Item_ As Object) As Document Implements Documents.Item
            Get
                Return Find(Item_)
            End Get
        End Property
    End Class

    Public Class DocumentClass
        Implements Document
        Private ReadOnly E As XElement

        Friend Sub New(el As XElement)
            E = el
            Fill(Me, el)
        End Sub

        Public ReadOnly Property Name As String Implements Document.Name

        Public ReadOnly Property DateCreated As Object Implements Document.DateCreated
            Get
                ' Nothing when the element has no DateCreated attribute, whereas a DAO Document
                ' always gives its creation date.
                Return If(Attr(E, "DateCreated") Is Nothing, Nothing, CObj(CDate(Attr(E, "DateCreated"))))
            End Get
        End Property

        Public ReadOnly Property Properties As Properties Implements Document.Properties
            Get
                Return New PropertiesClass(Me, E, 3270)
            End Get
        End Property
    End Class

    Public Class QueryDefsClass
        Inherits StandInCollection(Of QueryDefClass)
        Implements QueryDefs

        Friend Sub New(root As XElement)
            MyBase.New(Function() root.Elements("Query").Select(Function(e) New QueryDefClass(e)).ToList(), Function(q) q.Name, 3265, "Item not found in this collection.")
        End Sub

        Public ReadOnly Property Count As Short Implements QueryDefs.Count
            Get
                Return CShort(ItemCount())
            End Get
        End Property

        Default Public ReadOnly Property Item(Item_ As Object) As QueryDef Implements QueryDefs.Item
            Get
                Return Find(Item_)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, unlike DAO, where Refresh brings the collection up to date
        ''' with the database.
        ''' </summary>
        Public Sub Refresh() Implements QueryDefs.Refresh
        End Sub
    End Class

    Public Class QueryDefClass
        Implements QueryDef
        Private ReadOnly E As XElement

        Friend Sub New(el As XElement)
            E = el
            Fill(Me, el)
        End Sub

        Public Property Name As String Implements QueryDef.Name
        Public Property SQL As String Implements QueryDef.SQL

        Public ReadOnly Property DateCreated As Object Implements QueryDef.DateCreated
            Get
                Return If(Attr(E, "DateCreated") Is Nothing, Nothing, CObj(CDate(Attr(E, "DateCreated"))))
            End Get
        End Property

        Public ReadOnly Property Parameters As Parameters Implements QueryDef.Parameters
            Get
                ' Parameters and OpenRecordset give Nothing and Close does nothing, unlike DAO,
                ' where a QueryDef lists its parameters, opens a Recordset and is released by
                ' Close.
                Return Nothing
            End Get
        End Property

        Public Function OpenRecordset(Optional Type As Object = Nothing, Optional Options As Object = Nothing, Optional LockEdit As Object = Nothing) As Recordset Implements QueryDef.OpenRecordset
            Return Nothing
        End Function

        Public Sub Close() Implements QueryDef.Close
        End Sub
    End Class

    ' Properties of an object read from an element: Item("X") is the owner's member X if it has
    ' one, else the attribute X; neither raises the owner's error (3270 for DAO objects).
    Public Class PropertiesClass
        Inherits StandInCollection(Of PropertyClass)
        Implements Properties
        Private ReadOnly Owner As Object

        Friend Sub New(owner As Object, el As XElement, missingError As Integer)
            MyBase.New(Function() el.Attributes().Select(Function(a) New PropertyClass(a.Name.LocalName, a.Value)).ToList(), Function(p) p.Name, missingError, If(missingError = 3270, "Property not found.", "You entered an expression that has an invalid reference to the property |."))
            Me.Owner = owner
        End Sub

        ''' <summary>
        ''' Counts only the element's attributes, though Item also answers to the owner's public
        ''' members; DAO's Count takes in every property the object has, built-in ones included.
        ''' </summary>
        Public ReadOnly Property Count As Short Implements Properties.Count
            Get
                Return CShort(ItemCount())
            End Get
        End Property

        Default Public ReadOnly Property Item(Item_ As Object) As [Property] Implements Properties.Item
            Get
                If TypeOf Item_ Is String Then
                    Dim member = Owner.GetType().GetProperty(CStr(Item_), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                    ' Either path gives a fresh PropertyClass, so assigning its Value changes only
                    ' that object and not the owner or the file, unlike DAO, where writing
                    ' Property.Value sets the property itself.
                    If member IsNot Nothing AndAlso member.GetIndexParameters().Length = 0 Then Return New PropertyClass(member.Name, member.GetValue(Owner))
                End If
                Return Find(Item_)
            End Get
        End Property
    End Class

    Public Class PropertyClass
        Implements [Property]

        Friend Sub New(name As String, value As Object)
            Me.Name = name : Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Public Property Value As Object Implements [Property].Value
    End Class

End Namespace
