' Stand-in for the maker's FXPLC library (Ctrl-drag rectangle over the marks): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC.PPP

    ''' <summary>With Ctrl held, a left-button drag on the panel draws a rectangle; on release every mark
    ''' (Drawing.DrawBut_T) it touches is handed to InRectangle_ed.</summary>
    Public Class Draw_Rec
        Private WithEvents Panel_Temp As Control
        Private isDrag As Boolean = False
        Private startPoint As Point
        Private theRectangle As Rectangle
        Private TempBackColor As Color

        Public Delegate Sub InRectangle(ByVal sender As Object)
        Public Event InRectangle_ed As InRectangle

        Public Sub New(ByVal DrawColor As Color)
            TempBackColor = DrawColor
        End Sub

        Public Sub SetPanel(ByVal Panel_IN As Control)
            Panel_Temp = Panel_IN
        End Sub

        Private Sub Panel_TempMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseDown
            isDrag = (Control.ModifierKeys And Keys.Control) = Keys.Control AndAlso e.Button = MouseButtons.Left
            startPoint = e.Location
            theRectangle = Rectangle.Empty
        End Sub

        Private Sub Panel_TempMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseMove
            If Not isDrag Then Exit Sub
            ' DrawReversibleFrame works in screen pixels and inverts them, so drawing the old frame again erases it.
            ControlPaint.DrawReversibleFrame(Panel_Temp.RectangleToScreen(theRectangle), TempBackColor, FrameStyle.Thick)
            theRectangle = Rectangle.FromLTRB(Math.Min(startPoint.X, e.X), Math.Min(startPoint.Y, e.Y), Math.Max(startPoint.X, e.X), Math.Max(startPoint.Y, e.Y))
            ControlPaint.DrawReversibleFrame(Panel_Temp.RectangleToScreen(theRectangle), TempBackColor, FrameStyle.Thick)
        End Sub

        Private Sub Panel_TempMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseUp
            If Not isDrag Then Exit Sub
            isDrag = False
            ControlPaint.DrawReversibleFrame(Panel_Temp.RectangleToScreen(theRectangle), TempBackColor, FrameStyle.Thick)
            For Each Mark As Drawing.DrawBut_T In Panel_Temp.Controls.OfType(Of Drawing.DrawBut_T)().ToList()
                If Mark.Bounds.IntersectsWith(theRectangle) Then RaiseEvent InRectangle_ed(Mark)
            Next
        End Sub

    End Class

End Namespace
