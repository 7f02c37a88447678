' Fits a one-way four-point mapping with a single VisionPro N-point-to-N-point calibration, using
' NG as the uncalibrated points and OK as the raw calibrated points. GetNG_FromOK then turns OK
' coordinates into NG ones through the fitted transform. No NG-to-OK conversion is offered. A
' failed fit stops construction, so every instance that exists has been calibrated.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro.CalibFix.Implementation
Imports Cognex.VisionPro.Exceptions

Public Class PointToPointOnlyOK2NG_HC

    ''' <summary>
    ''' Holds the only fit. It is calibrated once in the constructor and read by every GetNG_FromOK
    ''' call.
    ''' </summary>
    Private CalibNPointToNPoint_OkToNG As CogCalibNPointToNPoint = New CogCalibNPointToNPoint

    ''' <summary>
    ''' 基于点到点的转换
    ''' 知道4个点的前后坐标，计算出任意坐标 前后的坐标转换
    ''' </summary>
    ''' <param name="PointNG1"> 标定前的点1</param>
    ''' <param name="PointNG2">标定前的点2</param>
    ''' <param name="PointNG3">标定前的点3</param>
    ''' <param name="PointNG4">标定前的点4</param>
    ''' <param name="PointOK1">标定后的点1</param>
    ''' <param name="PointOK2">标定后的点2</param>
    ''' <param name="PointOK3">标定后的点3</param>
    ''' <param name="PointOK4">标定后的点4</param>
    Public Sub New(
                   ByVal PointNG1 As Coord_XY,
                   ByVal PointNG2 As Coord_XY,
                   ByVal PointNG3 As Coord_XY,
                   ByVal PointNG4 As Coord_XY,
                   ByVal PointOK1 As Coord_XY,
                   ByVal PointOK2 As Coord_XY,
                   ByVal PointOK3 As Coord_XY,
                   ByVal PointOK4 As Coord_XY)
        ' A calibration failure is shown in a message box and rethrown, so no uncalibrated
        ' object is handed out.
        Try
            Calibrated(PointNG1, PointNG2, PointNG3, PointNG4, PointOK1, PointOK2, PointOK3, PointOK4, CalibNPointToNPoint_OkToNG)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' 得到标定后的坐标（一般为引导位置）
    ''' </summary>
    Public Function GetNG_FromOK(ByVal PointOK As Coord_XY) As Coord_XY
        Dim PointNG As Coord_XY = New Coord_XY
        ' MapPoint takes the OK point as raw calibrated input and writes the uncalibrated NG
        ' result into the new point's X and Y.
        CalibNPointToNPoint_OkToNG.GetComputedUncalibratedFromRawCalibratedTransform.MapPoint(PointOK.X, PointOK.Y, PointNG.X, PointNG.Y)
        Return PointNG
    End Function

    ''' <summary>
    ''' Each index from 0 to 3 pairs the NG and OK points of the same number, so both sets must be
    ''' given in matching order.
    ''' </summary>
    Private Sub Calibrated(ByVal PointNG1 As Coord_XY, ByVal PointNG2 As Coord_XY, ByVal PointNG3 As Coord_XY, ByVal PointNG4 As Coord_XY, ByVal PointOK1 As Coord_XY, _
                              ByVal PointOK2 As Coord_XY, ByVal PointOK3 As Coord_XY, ByVal PointOK4 As Coord_XY, ByVal PTP_OkToNG As CogCalibNPointToNPoint)


        PTP_OkToNG.NumPoints = 4
        ' Every degree of freedom is fitted from exactly these four pairs.
        PTP_OkToNG.DOFsToCompute = CogNPointToNPointDOFConstants.All
        PTP_OkToNG.SetUncalibratedPointX(0, PointNG1.X)
        PTP_OkToNG.SetUncalibratedPointY(0, PointNG1.Y)

        PTP_OkToNG.SetUncalibratedPointX(1, PointNG2.X)
        PTP_OkToNG.SetUncalibratedPointY(1, PointNG2.Y)

        PTP_OkToNG.SetUncalibratedPointX(2, PointNG3.X)
        PTP_OkToNG.SetUncalibratedPointY(2, PointNG3.Y)

        PTP_OkToNG.SetUncalibratedPointX(3, PointNG4.X)
        PTP_OkToNG.SetUncalibratedPointY(3, PointNG4.Y)

        '实际矫正后的坐标，PTP_OkToNG后 得到标定后的坐标，
        PTP_OkToNG.SetRawCalibratedPointX(0, PointOK1.X)
        PTP_OkToNG.SetRawCalibratedPointY(0, PointOK1.Y)

        PTP_OkToNG.SetRawCalibratedPointX(1, PointOK2.X)
        PTP_OkToNG.SetRawCalibratedPointY(1, PointOK2.Y)

        PTP_OkToNG.SetRawCalibratedPointX(2, PointOK3.X)
        PTP_OkToNG.SetRawCalibratedPointY(2, PointOK3.Y)

        PTP_OkToNG.SetRawCalibratedPointX(3, PointOK4.X)
        PTP_OkToNG.SetRawCalibratedPointY(3, PointOK4.Y)

        ' Runs after all eight coordinates are set, so the fitted transform reflects all four
        ' pairs.
        PTP_OkToNG.Calibrate()

    End Sub
End Class
