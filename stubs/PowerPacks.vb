' Stand-in for Microsoft.VisualBasic.PowerPacks, which no package serves here. It holds only what
' SlideScan uses: a ShapeContainer that draws its shapes' borders and hands each shape its Paint
' and Click events.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class Shape
        Public Property BorderColor As Color = Color.Black
        Public Property Location As Point
        Public Property Name As String
        Public Property Size As Size

        ''' <summary>Raised with the container's Graphics, so the handler draws in container coordinates.</summary>
        Public Event Paint As PaintEventHandler
        ''' <summary>Raised with X and Y measured from the shape's top-left corner.</summary>
        Public Event Click As MouseEventHandler

        Friend Sub RaisePaint(ByVal e As PaintEventArgs)
            RaiseEvent Paint(Me, e)
        End Sub

        Friend Sub RaiseClick(ByVal e As MouseEventArgs)
            RaiseEvent Click(Me, e)
        End Sub
    End Class

    Public Class RectangleShape
        Inherits Shape
    End Class

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New List(Of Shape)

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each TheShape As Shape In Shapes
                Using BorderPen As New Pen(TheShape.BorderColor)
                    e.Graphics.DrawRectangle(BorderPen, New Rectangle(TheShape.Location, TheShape.Size))
                End Using
                TheShape.RaisePaint(e)
            Next
        End Sub

        ''' <summary>The form's automatic scaling moves and sizes the shapes along with the controls.</summary>
        Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            For Each TheShape As Shape In Shapes
                TheShape.Location = New Point(CInt(TheShape.Location.X * factor.Width), CInt(TheShape.Location.Y * factor.Height))
                TheShape.Size = New Size(CInt(TheShape.Size.Width * factor.Width), CInt(TheShape.Size.Height * factor.Height))
            Next
        End Sub

        ''' <summary>
        ''' Mono stacks the child windows in reverse when it makes the form's window anew (as for a
        ''' change of ShowInTaskbar), which leaves this form-sized container over every other control.
        ''' Once that is over, bringing the parent's controls to the front in reverse order restores
        ''' the designer's stacking, with the container beneath them as the real one stays.
        ''' </summary>
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            BeginInvoke(New MethodInvoker(Sub()
                                              If Parent Is Nothing Then Return
                                              For Each Sibling As Control In Parent.Controls.Cast(Of Control)().Reverse().ToList()
                                                  Sibling.BringToFront()
                                              Next
                                          End Sub))
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For Each TheShape As Shape In Shapes
                If New Rectangle(TheShape.Location, TheShape.Size).Contains(e.Location) Then
                    TheShape.RaiseClick(New MouseEventArgs(e.Button, e.Clicks, e.X - TheShape.Location.X, e.Y - TheShape.Location.Y, e.Delta))
                End If
            Next
        End Sub
    End Class

End Namespace
