' Nudges the centre of an HC_RectangleMoCVL up, down, left or right by a step picked from radio
' buttons, and flashes its own background while visible. The rectangle comes in through the
' constructor and is kept in a public field, whose CenterX and CenterY each arrow button adjusts.
' A timer, enabled only while the control is visible, swaps the background between cyan and
' fuchsia on each tick.
Imports Cognex.VisionPro

Public Class RetangleControl

    Public HC_RectangleMoCVL_inside As CVL_RectMoModule.HC_RectangleMoCVL
    ''' <summary>
    ''' Toggled on every tick to pick the next background colour.
    ''' </summary>
    Dim CorlotT As Boolean

    Public Sub New(ByVal HC_RectangleMoCVL_in As CVL_RectMoModule.HC_RectangleMoCVL)
        InitializeComponent()
        HC_RectangleMoCVL_inside = HC_RectangleMoCVL_in
    End Sub

    Public Function GetOffset() As Double
        ' The first checked button in this order wins; with none of the four checked, the step is
        ' 0.01.
        Select Case True
            Case rb01.Checked
                GetOffset = 0.1
            Case rb05.Checked
                GetOffset = 0.5

            Case rb10.Checked
                GetOffset = 1
            Case rb50.Checked
                GetOffset = 5
            Case Else
                GetOffset = 0.01
        End Select
      
    End Function

    Private Sub btUp_Click(sender As System.Object, e As System.EventArgs) Handles btUp.Click
        ' Up subtracts the step and Down adds it, so CenterY 100 with rb05 checked becomes 99.5
        ' after Up.
        HC_RectangleMoCVL_inside.CenterY -= GetOffset()

    End Sub

    Private Sub btDown_Click(sender As System.Object, e As System.EventArgs) Handles btDown.Click
        HC_RectangleMoCVL_inside.CenterY += GetOffset()

    End Sub

    Private Sub btLeft_Click(sender As System.Object, e As System.EventArgs) Handles btLeft.Click
        HC_RectangleMoCVL_inside.CenterX -= GetOffset()

    End Sub

    Private Sub btRight_Click(sender As System.Object, e As System.EventArgs) Handles btRight.Click
        HC_RectangleMoCVL_inside.CenterX += GetOffset()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If CorlotT Then
            CorlotT = False
            Me.BackColor = Color.Cyan
        Else
            CorlotT = True
            Me.BackColor = Color.Fuchsia
        End If
    End Sub

    Private Sub RetangleControl_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' Ties the blinking to visibility so the timer stops when the control is hidden.
        Timer1.Enabled = Me.Visible
    End Sub


End Class
