Imports CalneRen.Coord_T_Coord

''' <summary>
''' The host's part: builds the two-camera machine system from its calibration values and opens
''' its parameter window, where the calculations run.
''' </summary>
Module Program

    Sub Main()
        Application.EnableVisualStyles()
        ' 相机->机器: 转 1 度, 比例 0.02 mm/像素; Tno->T: 不转, 比例 1
        Dim a As Double = Math.PI / 180
        Dim System5 As New HC_MachineSystemTwoCCD(Math.Sin(a), Math.Cos(a), 0.02, 0, 1, 1,
                                                  300, New Coord_XY(400, 50), 10, 20, 35, -12)
        System5.ShowForm_WithParam()
        Application.Run(Application.OpenForms(0))
    End Sub

End Module
