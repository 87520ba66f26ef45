' Stand-in for the Office command bars (Microsoft.Office.Core) as reached through Access. This is
' not the real library: it is a plain stand-in used with the Access stand-in, which reads the
' stand-in database XML file (README.md). Command bars are made on first use by name and
' keep their Enabled setting; Balloon is only a type name.
Option Infer On

Namespace Microsoft.Office.Core

    Public Interface CommandBars : Inherits IEnumerable
        Default ReadOnly Property Item(Index As Object) As CommandBar
    End Interface

    Public Interface CommandBar
        Property Enabled As Boolean
    End Interface

    Public Interface Balloon
    End Interface

    Public Class CommandBarsClass
        Implements CommandBars
        Private ReadOnly Bars As New Dictionary(Of String, CommandBarClass)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(Index As Object) As CommandBar Implements CommandBars.Item
            Get
                Dim name = CStr(Index)
                If Not Bars.ContainsKey(name) Then Bars(name) = New CommandBarClass
                Return Bars(name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of CommandBarClass)(Bars.Values).GetEnumerator()
        End Function
    End Class

    Public Class CommandBarClass
        Implements CommandBar
        Public Property Enabled As Boolean = True Implements CommandBar.Enabled
    End Class

End Namespace
