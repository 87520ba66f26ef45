' The types of the ComctlLib (Windows common controls) library that the program only declares;
' not the control itself, which is not to be had here.
Namespace ComctlLib

    Public Class TabStrip
        Public ReadOnly Property Tabs() As New Tabs
    End Class

    Public Class Tabs
        Inherits List(Of Tab)

        Public Overloads ReadOnly Property Count() As Short
            Get
                Return CShort(MyBase.Count)
            End Get
        End Property
    End Class

    Public Class Tab
        Public Property Selected() As Boolean
    End Class

End Namespace
