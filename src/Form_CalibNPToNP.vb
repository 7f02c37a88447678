''' <summary>
''' 补偿表及其当前格子的矫正（TableBuChangBiao_Fast 反复 Show 它，所以关闭只是隐藏）。
''' </summary>
Public Class Form_CalibNPToNP
    Public Sub New()
        InitializeComponent()
        ' 先建表格句柄，数据源一设即绑定，显示时不再重绑（Mono 重绑按内容定列宽的表格会出错）
        Dim h = HC_DataGridView1.Handle
    End Sub
    Private Sub Form_CalibNPToNP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only user closes become a hide. Other close reasons close the form normally.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
    End Sub
End Class
