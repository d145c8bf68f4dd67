' STAND-IN for the Visual Basic PowerPacks shapes (not on this machine) that formGetTax.Designer.vb
' uses: a ShapeContainer control that paints its LineShapes.
Option Strict On
Option Explicit On


Namespace Microsoft.VisualBasic.PowerPacks
Public MustInherit Class Shape
    Public Property Name As String
    Public MustOverride Sub Draw(ByVal g As Graphics)
End Class

Public Class LineShape
    Inherits Shape
    Public Property X1 As Integer
    Public Property Y1 As Integer
    Public Property X2 As Integer
    Public Property Y2 As Integer
    Public Property BorderColor As Color = SystemColors.WindowText

    Public Overrides Sub Draw(ByVal g As Graphics)
        Using p As New Pen(BorderColor)
            g.DrawLine(p, X1, Y1, X2, Y2)
        End Using
    End Sub
End Class

''' <summary>A transparent control over its parent that paints the shapes it holds.</summary>
Public Class ShapeContainer
    Inherits Control
    Public ReadOnly Property Shapes As New ShapeCollection(Me)

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each s As Shape In Shapes
            s.Draw(e.Graphics)
        Next
    End Sub
End Class

Public Class ShapeCollection
    Inherits System.Collections.ObjectModel.Collection(Of Shape)
    Private ReadOnly mOwner As ShapeContainer
    Friend Sub New(ByVal Owner As ShapeContainer)
        mOwner = Owner
    End Sub
    Public Sub AddRange(ByVal Items As Shape())
        For Each s As Shape In Items : Add(s) : Next
        mOwner.Invalidate()
    End Sub
End Class
End Namespace
