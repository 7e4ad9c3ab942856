' Stands in for Microsoft.VisualBasic.PowerPacks: ShapeContainer, Shape and RectangleShape, with only
' the members the program uses. The container is a control that fills its parent and paints its shapes.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New List(Of Shape)
        Private LastSize As Size

        Public Sub New()
            Dock = DockStyle.Fill
            LastSize = Size
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub

        ''' <summary>Shapes keep their distance to the edges they are anchored to.</summary>
        Protected Overrides Sub OnResize(e As EventArgs)
            Dim dw = Width - LastSize.Width, dh = Height - LastSize.Height
            LastSize = Size
            For Each s In Shapes
                If (s.Anchor And AnchorStyles.Right) <> 0 Then
                    If (s.Anchor And AnchorStyles.Left) <> 0 Then s.Size += New Size(dw, 0) Else s.Location += New Size(dw, 0)
                End If
                If (s.Anchor And AnchorStyles.Bottom) <> 0 Then
                    If (s.Anchor And AnchorStyles.Top) <> 0 Then s.Size += New Size(0, dh) Else s.Location += New Size(0, dh)
                End If
            Next
            MyBase.OnResize(e)
            Invalidate()
        End Sub
    End Class

    Public MustInherit Class Shape
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left
        Public Property SelectionColor As Color = SystemColors.Highlight
        Public Property Location As Point
        Public Property Size As Size

        Friend MustOverride Sub Draw(g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape

        Friend Overrides Sub Draw(g As Graphics)
            ' Draws only a thin black outline at Location and Size. SelectionColor and Enabled are
            ' stored but never read here, whereas PowerPacks draws a focus rectangle in
            ' SelectionColor around a selected shape.
            g.DrawRectangle(Pens.Black, New Rectangle(Location, Size))
        End Sub
    End Class

End Namespace
