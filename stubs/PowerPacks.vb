' Stand-in for Microsoft.VisualBasic.PowerPacks (shapes for Windows Forms), which is not to be had
' on this machine. It holds only what FotoVerwalter calls: a ShapeContainer whose shapes stand on
' the control that holds the container, and an OvalShape that shows its background image in an
' oval area and raises the mouse events of a control.
Imports System.Drawing.Drawing2D

Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New ShapeCollection(Me)

        Public Sub New()
            Me.Size = New Size(0, 0)
        End Sub

        ' The shapes are placed on the parent, so that the container covers nothing of it.
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Shapes.Platzieren()
        End Sub
    End Class

    Public Class ShapeCollection
        Private ReadOnly _container As ShapeContainer
        Private ReadOnly _shapes As New List(Of Shape)

        Public Sub New(container As ShapeContainer)
            _container = container
        End Sub

        Public Sub AddRange(shapes() As Shape)
            _shapes.AddRange(shapes)
            Platzieren()
        End Sub

        Friend Sub Platzieren()
            If _container.Parent Is Nothing Then Exit Sub
            For Each s As Shape In _shapes
                _container.Parent.Controls.Add(s)
                s.BringToFront()
            Next
        End Sub
    End Class

    Public MustInherit Class Shape
        Inherits Control
    End Class

    Public Class OvalShape
        Inherits Shape

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            Using path As New GraphicsPath()
                path.AddEllipse(0, 0, Me.Width, Me.Height)
                Me.Region = New Region(path)
            End Using
        End Sub
    End Class

End Namespace
