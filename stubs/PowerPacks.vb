' Stand-in for Microsoft's Visual Basic Power Packs (Microsoft.VisualBasic.PowerPacks): the ShapeContainer and
' LineShape the designers use to draw a line on a form.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component
        Public Property Name As String
        Public Property BorderColor As Color = SystemColors.ControlText
        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape
        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer
        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using P As New Pen(BorderColor)
                g.DrawLine(P, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    ''' <summary>A transparent control over its parent that draws the shapes in Shapes.</summary>
    Public Class ShapeContainer
        Inherits Control
        Public ReadOnly Property Shapes As New List(Of Shape)
        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
        End Sub
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each S As Shape In Shapes
                S.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
