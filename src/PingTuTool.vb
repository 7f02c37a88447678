' Stitches grid-indexed tile images into one greyscale mosaic, then flips or rotates it and keeps
' a bitmap copy for saving. Callers add tiles with AddImage, which tracks the largest X and Y
' indices and rejects a tile whose position is already taken. PingTu sizes the canvas from the
' first tile times those maxima, copies each tile into its cell, and applies the requested flip or
' rotation. SaveBmpToFile writes the last result, and ClearInsideImage resets the tiles and maxima
' so a new grid can be built.
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro

Public Class PingTuTool
    ''' <summary>
    ''' 把所有的图片 存到这个表中
    ''' </summary>
    ''' <remarks></remarks>
    Public ImageAll As New ArrayList(70)

    ''' <summary>
    ''' Largest 1-based column index added so far; together with Y_Max it gives the canvas size in
    ''' tiles.
    ''' </summary>
    Public X_Max As Integer = 0
    Public Y_Max As Integer = 0

    Dim CogOneImageFlipRotate_Hc_Object As New CogOneImageFlipRotate_Hc

    Dim SaveBmp As Bitmap

    ''' <summary>
    ''' 清空内部保存的图片
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearInsideImage()
        X_Max = 0
        Y_Max = 0
        ImageAll.Clear()
    End Sub

    ''' <summary>
    ''' 获取图片数量
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPicCount() As Integer
        Return ImageAll.Count
    End Function

    ''' <summary>
    ''' 给内部加图片
    ''' </summary>
    ''' <param name="ImageIn"></param>
    ''' <remarks></remarks>
    Public Sub AddImage(ByVal ImageIn As PingTuImage)
        '得到 最大的X的值，并且 赋值 给 X_Max      
        If X_Max <= ImageIn.X_countInside Then
            X_Max = ImageIn.X_countInside
        End If

        '           Y_Max
        If Y_Max <= ImageIn.Y_countInside Then
            Y_Max = ImageIn.Y_countInside
        End If

        '比较对应的X，和Y的值都是不存在于集合内部，如果没有匹配的就是  ，把此乘 数据 添加到 集合中
        For Each Image As PingTuImage In ImageAll
            ' A position counts as taken only when both indices match; the maxima were already
            ' updated above even when the tile is rejected here.
            If Image.X_countInside = ImageIn.X_countInside And Image.Y_countInside = ImageIn.Y_countInside Then
                '弹出来  此图片的编号已经存在，不能加入，若要加入先删除原有的编号
                MessageBox.Show("输入的图片序号已经存在，其序号 X为：" & ImageIn.X_countInside & "  Y为：" & ImageIn.Y_countInside)
                Exit Sub
            End If
        Next

        '如果内部没有 相同的序列号存在，就添加一个这样的序列号
        ImageAll.Add(ImageIn)


    End Sub


    ''' <summary>
    ''' 进行拼图
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PingTu(ByVal OperationInPixelSpace As CogIPOneImageFlipRotateOperationConstants) As CogImage8Grey
        '执行拼图的动作
        Dim CopyRegionTool As New CogCopyRegionTool

        If ImageAll.Count > 0 Then '如果里面至少有几张图，才拼图
            Dim BigImage As New CogImage8Grey

            Dim SinglePicBmp As Bitmap = ImageAll(0).BmpPicInside
            ' Every cell is assumed to match the first tile's size: 100x80 tiles with X_Max 3 and
            ' Y_Max 2 give a 300x160 canvas.
            BigImage.Allocate(SinglePicBmp.Width * X_Max, SinglePicBmp.Height * Y_Max)

            CopyRegionTool.DestinationImage = BigImage  '得到大图
            CopyRegionTool.Region = Nothing '==》应该要保证每一个小图片是正方形的，否则会形成间隔，不连续
            CopyRegionTool.RunParams.ImageAlignmentEnabled = True

            For Each Image As PingTuImage In ImageAll
                CopyRegionTool.RunParams.DestinationImageAlignmentX = (Image.X_countInside - 1) * Image.BmpPicInside.Width
                ' Row 1 lands at the bottom: with Y_Max 2 and 80-pixel tiles, Y=1 gets offset 80
                ' and Y=2 gets 0, while X=3 gets offset 200.
                CopyRegionTool.RunParams.DestinationImageAlignmentY = (Y_Max - 1 - (Image.Y_countInside - 1)) * Image.BmpPicInside.Height
                CopyRegionTool.InputImage = New CogImage8Grey(Image.BmpPicInside)
                CopyRegionTool.Run()
            Next

            Dim ImageM As CogImage8Grey
            ' Each run copies into the same destination image, so the output after the loop holds
            ' every tile.
            ImageM = CopyRegionTool.OutputImage

            Dim FlipRotatedImage As CogImage8Grey = CogOneImageFlipRotate_Hc_Object.GetFlipRotateImage(ImageM, OperationInPixelSpace, "")
            ' SaveBmpToFile saves this last stitched result; the one before it is released.
            If Not SaveBmp Is Nothing Then SaveBmp.Dispose()
            SaveBmp = FlipRotatedImage.ToBitmap

            Return FlipRotatedImage
        Else

            MessageBox.Show("无图片，无法拼图！")
            ' An empty collection returns Nothing after the message, so callers must check for it.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 保存成bmp 文件
    ''' </summary>
    ''' <param name="PathDir"></param>
    ''' <remarks></remarks>
    Public Sub SaveBmpToFile(Optional ByVal PathDir As String = "C:\123.bmp")
        If SaveBmp Is Nothing Then
            MessageBox.Show("还没执行过拼图操作，无法保存！")
            Exit Sub
        End If
        Try
            SaveBmp.Save(PathDir)
        Catch ex As Exception
            ' A failed save is reported in a message box and not rethrown.
            MessageBox.Show(ex.Message & " 可能是设置的路径：" & PathDir & vbLf & "  目录不存在！")
        End Try
    End Sub


End Class
