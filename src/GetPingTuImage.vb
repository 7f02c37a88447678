''' <summary>
''' Produces scaled-down copies of an image, either by a fraction of its size or by explicit pixel
''' dimensions, both finishing with Image.GetThumbnailImage. Out-of-range arguments show a message
''' box and fall back to half size instead of failing. PingTuImage only stores a bitmap together
''' with its 1-based X and Y indices.
''' </summary>
Public Module GetLittlePic
    '   返回缩略图
    Public Function GetMinPic(ByVal MaxPic As Image, ByVal PercentToGet As Double) As Image
        ' A fraction outside 0 to 1, such as 1.5, shows the warning and recurses once with 0.5,
        ' which always passes this check.
        If PercentToGet < 0 Or PercentToGet > 1 Then
            MessageBox.Show("取得图片的缩略图的 参数2 出错，其表示百分" & vbLf & _
                            "比只能是 0～1的范围！你当前设置错误值为： " & PercentToGet & vbLf & _
                            "   ,系统将自动为你返回50%的缩略图！")
            Return GetMinPic(MaxPic, 0.5)
        End If
        ' CInt rounds half to even, so a width of 101 at 0.5 gives 50.5, which becomes 50.
        Dim w As Integer = CInt(MaxPic.Width * PercentToGet)
        Dim h As Integer = CInt(MaxPic.Height * PercentToGet)
        Return MaxPic.GetThumbnailImage(w, h, Nothing, Nothing)
    End Function

    '   返回缩略图
    Public Function GetMinPic(ByVal MaxPic As Image, ByVal OutPicWidth As Double, ByVal OutPicHeight As Double) As Image
        ' Width and height are corrected independently, so one bad value leaves the other as
        ' given.
        If OutPicWidth < 0 Or OutPicWidth > MaxPic.Width Then
            MessageBox.Show("取得图片的缩略图的 参数2 出错，其表示输出图片" & vbLf & _
                            "的分辨率，范围要小于输入图片的宽 且大于0 ！你当前设置错误值为： " & OutPicWidth & vbLf & _
                            ",输入图片宽为 " & MaxPic.Width & "系统将自动为你返回50%的宽的缩略图！")
            OutPicWidth = 0.5 * MaxPic.Width
        End If
        If OutPicHeight < 0 Or OutPicHeight > MaxPic.Height Then

            MessageBox.Show("取得图片的缩略图的 参数3 出错，其表示输出图片" & vbLf & _
                            "的分辨率，范围要小于输入图片的高 且大于0 ！你当前设置错误值为： " & OutPicHeight & vbLf & _
                            ",输入图片高为 " & MaxPic.Height & "系统将自动为你返回50%的高的缩略图！")
            OutPicHeight = 0.5 * MaxPic.Height
        End If
        Dim w As Integer = CInt(OutPicWidth)
        Dim h As Integer = CInt(OutPicHeight)
        Return MaxPic.GetThumbnailImage(w, h, Nothing, Nothing)
    End Function
End Module

Public Class PingTuImage
    Public BmpPicInside As Bitmap             '拼图图片封装的大图片
    Public X_countInside As Integer            '已知的图片X序号
    Public Y_countInside As Integer             '已知的图片y序号
    Public Sub New(ByVal BmpPic As Bitmap, ByVal X_count As Integer, ByVal Y_count As Integer)
        ' On an index below 1 the object is still created, but its bitmap stays Nothing and both
        ' indices stay 0.
        If X_count < 1 Or Y_count < 1 Then
            MessageBox.Show("【创建失败】X 和 Y 序号都是不能小于1，即序号必须为：1.2.3.4.5.....")
            Exit Sub
        End If
        BmpPicInside = BmpPic
        X_countInside = X_count
        Y_countInside = Y_count
    End Sub
End Class
