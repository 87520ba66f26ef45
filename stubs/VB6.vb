' Working replacement for the parts of Microsoft.VisualBasic.Compatibility.VB6 that the program
' uses (the library is not shipped with Mono): control arrays, the twips and Format functions of
' Support, MouseButtonConstants and FixedLengthString. Written from the program's own calls.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Provides VB6 mouse button values, twips and Format helpers, fixed-length strings, and
    ''' control arrays that keep controls by Short index and raise member events with the member as
    ''' sender.
    ''' </summary>
    Public Enum MouseButtonConstants
        LeftButton = 1
        RightButton = 2
        MiddleButton = 4
    End Enum

    Public Module Support
        Private ReadOnly Property DpiX() As Single
            Get
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    Return g.DpiX
                End Using
            End Get
        End Property

        Private ReadOnly Property DpiY() As Single
            Get
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    Return g.DpiY
                End Using
            End Get
        End Property

        Public Function TwipsPerPixelX() As Single
            Return 1440.0F / DpiX
        End Function

        Public Function TwipsPerPixelY() As Single
            Return 1440.0F / DpiY
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        ''' <summary>
        ''' In this stub only Expression and Style reach Strings.Format, and DayOfWeek and
        ''' WeekOfYear are ignored, unlike the library's Format, which uses them for week-based date
        ''' parts.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Return Strings.Format(Expression, Style)
        End Function
    End Module

    Public Class FixedLengthString
        Private mValue As String

        Public Sub New(ByVal MaxChars As Integer)
            mValue = New String(ChrW(0), MaxChars)
        End Sub

        Public Property Value() As String
            Get
                Return mValue
            End Get
            Set(ByVal value As String)
                mValue = Strings.Left(If(value, "") & New String(" "c, mValue.Length), mValue.Length)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return mValue
        End Function
    End Class

    ''' <summary>
    ''' Keeps the controls of one VB6 control array by index and raises the array's events with the
    ''' member control as sender.
    ''' </summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly mItems As New SortedDictionary(Of Short, T)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            mItems(Index) = o
            HookEvents(o)
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each pair As KeyValuePair(Of Short, T) In mItems
                If pair.Value Is o Then Return pair.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return mItems(Index)
            End Get
        End Property

        Public ReadOnly Property Count() As Short
            Get
                Return CShort(mItems.Count)
            End Get
        End Property

        Protected Overridable Sub HookEvents(ByVal o As T)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ProgressBarArray
        Inherits BaseControlArray(Of ProgressBar)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)

        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' This ButtonArray forwards only Click, and RadioButtonArray forwards only MouseUp, unlike
        ''' the library's control arrays, which also forward the members' other events.
        ''' </summary>
        Protected Overrides Sub HookEvents(ByVal o As Button)
            AddHandler o.Click, Sub(sender As Object, e As EventArgs) RaiseEvent Click(sender, e)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)

        Public Event MouseUp As MouseEventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookEvents(ByVal o As RadioButton)
            AddHandler o.MouseUp, Sub(sender As Object, e As MouseEventArgs) RaiseEvent MouseUp(sender, e)
        End Sub
    End Class

End Namespace
