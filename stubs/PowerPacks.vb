' Stand-in for the Visual Basic PowerPacks shapes, which this machine does not have: a
' ShapeContainer control that draws the ovals the form places on it (the LEDs), and redraws when
' a fill colour changes. Only the members that usbio.Designer.vb uses are here.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Enum FillStyle
        Transparent
        Solid
    End Enum

    Public MustInherit Class Shape
        Private fill As Color = Color.Transparent
        Friend Container As ShapeContainer

        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property BorderColor As Color = Color.Black
        Public Property FillGradientColor As Color = Color.Transparent
        Public Property FillStyle As FillStyle = FillStyle.Transparent

        Public Property FillColor As Color
            Get
                Return fill
            End Get
            Set(ByVal value As Color)
                fill = value
                If Container IsNot Nothing Then Container.Invalidate()
            End Set
        End Property

        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class OvalShape
        Inherits Shape

        ''' <summary>
        ''' FillGradientColor is never used in this drawing, and only a Solid fill is painted,
        ''' unlike PowerPacks, which also paints pattern fills and gradients.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim bounds As New Rectangle(Location, Size)
            If FillStyle = FillStyle.Solid Then
                Using brush As New SolidBrush(FillColor)
                    g.FillEllipse(brush, bounds)
                End Using
            End If
            Using pen As New Pen(BorderColor)
                g.DrawEllipse(pen, bounds)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Private ReadOnly owner As ShapeContainer
        Friend ReadOnly Items As New List(Of Shape)

        Friend Sub New(ByVal owner As ShapeContainer)
            Me.owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each item As Shape In shapes
                item.Container = owner
                Items.Add(item)
            Next
            owner.Invalidate()
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            For Each item As Shape In Shapes.Items
                item.Draw(e.Graphics)
            Next
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace
