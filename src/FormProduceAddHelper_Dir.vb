''' <summary>
''' Collects a base number and a copy-group count, each 1–300, and reports the outcome in RetResult.
''' OK parses and range-checks both boxes, staying open on bad input; both buttons and closing only
''' hide the form, so the caller reads the fields afterwards.
''' </summary>
Public Class FormProduceAddHelper_Dir

    ' 设置关闭的一个结果
    Public RetResult As DialogResult = Windows.Forms.DialogResult.None

    Public BaseNumber As Integer
    Public CopyCounts As Integer

    Private Sub btNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNG.Click

        RetResult = DialogResult.No
        Me.Hide()
    End Sub


    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        Try
            ' Non-numeric text such as "abc" makes CType throw, which the Catch handles without
            ' changing RetResult.
            BaseNumber = CType(tbCopyBaseNumber.Text, Integer)

            CopyCounts = CType(tbCopyXYCounts.Text, Integer)
        Catch ex As Exception
            MessageBox.Show("你输入的数值出错！请重新输入数字！")
            Exit Sub
        End Try

        If BaseNumber < 1 Or BaseNumber > 300 Then
            MessageBox.Show("基准点只能在 1-300之前")
            Exit Sub
        End If

        If CopyCounts < 1 Or CopyCounts > 300 Then
            MessageBox.Show("复制组数只能在 1-300之前")
            Exit Sub
        End If

        RetResult = DialogResult.Yes
        Me.Hide()
    End Sub

    Private Sub FormProduceAddHelper_Dir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub FormProduceAddHelper_Dir_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling keeps the form instance alive for reuse, and RetResult keeps its previous
        ' value.
        e.Cancel = True
        Me.Hide()
    End Sub
End Class
