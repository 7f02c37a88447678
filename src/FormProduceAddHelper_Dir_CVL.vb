' Collects a base number and a copy count from two text boxes, checks them, and reports the
' outcome through RetResult instead of the form's own DialogResult. Both buttons and the window's
' close box hide the form rather than dispose it, so the same instance can be shown again and its
' public fields read afterwards.
Imports Cognex.VisionPro

Public Class FormProduceAddHelper_Dir_CVL

    ''' <summary>
    ''' Set only by the two buttons; closing the window leaves whatever value it last held.
    ''' </summary>
    Public RetResult As DialogResult = DialogResult.None
    Public BaseNumber As Integer
    Public CopyCounts As Integer



    Private Sub btNG_Click(sender As System.Object, e As System.EventArgs) Handles btNG.Click
        RetResult = System.Windows.Forms.DialogResult.No
        Me.Hide()
    End Sub

    Private Sub btOK_Click(sender As System.Object, e As System.EventArgs) Handles btOK.Click
        Try
            ' If the second conversion fails, BaseNumber already holds the new value while
            ' CopyCounts keeps its old one.
            BaseNumber = CInt(tbCopyBaseNumber.Text)
            CopyCounts = CInt(tbCopyXYCounts.Text)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("你输入的数值出错！请重新输入数字！")
            Exit Sub
        End Try

        ' Inclusive range 1 to 300; a rejected value stays in the field.
        If BaseNumber < 1 Or BaseNumber > 300 Then
            System.Windows.Forms.MessageBox.Show("基准点只能在 1-300之前")
            Exit Sub
        End If
        If CopyCounts < 1 Or CopyCounts > 300 Then
            System.Windows.Forms.MessageBox.Show("复制组数只能在 1-300之前")
            Exit Sub
        End If
        RetResult = System.Windows.Forms.DialogResult.Yes
        Me.Hide()
    End Sub

    Private Sub FormProduceAddHelper_Dir_Load(sender As Object, e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub FormProduceAddHelper_Dir_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps this instance alive for reuse.
        e.Cancel = True
        Me.Hide()
    End Sub
End Class
