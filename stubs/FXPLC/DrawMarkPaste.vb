' Stand-in for the maker's FXPLC library (drawing of the placement marks): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC.Drawing

    ''' <summary>A mark on the drawing: its Text is the point's idx, Type_HC its kind ("Paste" for a placement point).</summary>
    Public Class DrawBut_T
        Inherits Button
        Public Type_HC As String
    End Class

    ''' <summary>The drawing of the marks: DrawBut_T controls placed on DrawPanelInside.</summary>
    Public Class DrawMarkPaste
        Inherits UserControl
        Public ReadOnly DrawPanelInside As New Panel With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(DrawPanelInside)
        End Sub

        ''' <summary>Colours the "Paste" mark of the point idx.</summary>
        Public Sub ChangColor_DrawBut_T(ByVal idx As Integer, ByVal NewColor As Color)
            For Each Mark As DrawBut_T In DrawPanelInside.Controls.OfType(Of DrawBut_T)()
                If Mark.Type_HC = "Paste" AndAlso Mark.Text = CStr(idx) Then Mark.BackColor = NewColor
            Next
        End Sub

    End Class

End Namespace
