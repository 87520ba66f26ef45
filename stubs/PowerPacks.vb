' Working replacement for the Microsoft.VisualBasic.PowerPacks line shapes that frmMessage uses
' (the library is not to be had here): a ShapeContainer control that draws its LineShapes.
Namespace Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Public Property Name() As String = ""
        Public Property BorderColor() As Color = SystemColors.WindowText

        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape

        Public Property X1() As Integer
        Public Property X2() As Integer
        Public Property Y1() As Integer
        Public Property Y2() As Integer

        Friend Overrides Sub Draw(ByVal g As Graphics)
            ' Always a one-pixel solid pen; the PowerPacks LineShape also honours BorderWidth and
            ' BorderStyle, which this stub lacks.
            Using p As New Pen(BorderColor)
                g.DrawLine(p, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits List(Of Shape)

        Private ReadOnly mOwner As Control

        Friend Sub New(ByVal owner As Control)
            mOwner = owner
        End Sub

        Public Overloads Sub AddRange(ByVal Shapes As Shape())
            MyBase.AddRange(Shapes)
            mOwner.Invalidate()
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes() As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
