''' <summary>
''' 快速补偿表的测试窗口：输入点转换、全范围扫描测试、二维表输出。
''' </summary>
Public Class FormBuChangBiaoFast
    ''' <summary>
    ''' Only FormShowInside sets this, and every button handler uses it, so FormShowInside must run
    ''' first.
    ''' </summary>
    Private Table_Inside As TableBuChangBiao_Fast

    ''' <summary>
    ''' 显示测试窗口；数据库不是完美的等差表（IsDbOK）时，转换按钮不显示。
    ''' </summary>
    Public Sub FormShowInside(ByVal Table_In As TableBuChangBiao_Fast)
        Table_Inside = Table_In
        pnlConvert.Visible = Table_In.IsDbOK()
        Show()
    End Sub

    Private Sub btConvert_Click(sender As Object, e As EventArgs) Handles btNG2OK.Click, btOK2NG.Click
        Dim IsEorr As Boolean, EorrString As String = ""
        Dim PointIn As New Coord_XY(CDbl(tbX.Text), CDbl(tbY.Text))
        ' Both buttons share this handler, and the sender picks the direction. The table fills
        ' IsEorr and EorrString, but only the point reaches lbResult.
        Dim PointOut As Coord_XY = If(sender Is btNG2OK, Table_Inside.GetOK_FromNG(PointIn, IsEorr, EorrString, cbShowCalib.Checked), Table_Inside.GetNG_FromOK(PointIn, IsEorr, EorrString, cbShowCalib.Checked))
        lbResult.Text = PointOut.X & "," & PointOut.Y
    End Sub

    Private Sub btTest_Click(sender As Object, e As EventArgs) Handles btTestNG2OK.Click, btTestOK2NG.Click
        ' Clearing first means the list holds only the scan about to run, which writes its lines
        ' into ListBox1 using the X and Y steps typed in.
        ListBox1.Items.Clear()
        If sender Is btTestNG2OK Then
            Table_Inside.TestAllPointNG2OK(CDbl(tbStepX.Text), CDbl(tbStepY.Text), ListBox1)
        Else
            Table_Inside.TestAllPointOK2NG(CDbl(tbStepX.Text), CDbl(tbStepY.Text), ListBox1)
        End If
    End Sub

    Private Sub btOutPut2D_Click(sender As Object, e As EventArgs) Handles btOutPut2D.Click
        Table_Inside.OutPut2D_Table()
    End Sub

    ''' <summary>ShowTestForm 可反复调用，所以关闭只是隐藏。</summary>
    Private Sub FormBuChangBiaoFast_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Other close reasons, such as application exit, still close the form normally.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
    End Sub
End Class
