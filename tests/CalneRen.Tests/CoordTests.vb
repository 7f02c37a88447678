Imports CalneRen

' Numbers worked out by hand. The machine below: Old->M unchanged; Tno->T turns 90° and doubles,
' so Tno (x, y) is T (-2y, 2x); the up camera centre at axis (0, 0) is M (10, 20) and a T point
' seen at axis (ax, ay) is M_Y0 (10 + ax + T.X, 20 - ay - T.Y); trigger X 300 with the suction
' (head) centre at the M origin; laser centre (100, 50).
Public Class CoordTests

    Private Shared Function Sys() As HC_MachineSystemTwoCCD
        Return New HC_MachineSystemTwoCCD(0, 1, 1, 1, 0, 2, 300, New Coord_XY(0, 0), 10, 20, 100, 50)
    End Function

    ' Mark1 at axis (100, 30) on the camera centre is M (110, -10); Mark2 at axis (140, 30) seen at
    ' T (0.04, 0) is M (150.04, -10): CAD distance 40, measured 40.04, ratio 1.001.
    Private Shared Function Marks(ccd2 As Coord_XY) As CCDResultMark()
        Return {New CCDResultMark(New Coord_XY(100, 30), New Coord_XY(0, 0), New Coord_XY(0, 0)),
                New CCDResultMark(New Coord_XY(140, 30), ccd2, New Coord_XY(40, 0))}
    End Function
    Private Shared ReadOnly TnoMarks As CCDResultMark() = Marks(New Coord_XY(0, -0.02))

    ' Pairs of (expected, actual), each within tol.
    Private Shared Sub Near(tol As Double, ParamArray ea() As Double)
        For i = 0 To ea.Length - 1 Step 2
            Assert.True(Math.Abs(ea(i) - ea(i + 1)) <= tol, $"#{i \ 2}: expected {ea(i)}, got {ea(i + 1)}")
        Next
    End Sub

    <Fact>
    Public Sub UpCcdRoot_GivesTurnAndScaleOfTwoPairs()
        Dim s As New HC_MachineSystemTwoCCD, sinA, cosA, k, err, deg As Double
        ' Tno step (1, 0); axis step (0, -2), stored negated: T step (0, 2) = 2 * turn 90°.
        s.UpCCD_1SetPram1(New Coord_XY(3, 4), New Coord_XY(7, 8))
        s.UpCCD_2SetPram2(New Coord_XY(4, 4), New Coord_XY(7, 6))
        s.UpCCD_3Root(sinA, cosA, k, err, deg)
        Near(0.000001, 1, sinA, 0, cosA, 2, k, 90, deg, 0, err)
    End Sub

    <Fact>
    Public Sub DownCcdRoot_GivesTurnAndScaleOfTwoPairs()
        Dim s As New HC_MachineSystemTwoCCD, sinA, cosA, k, err, deg As Double
        ' Old step (0, 2), axis step (4, 0) = 2 * turn -90°.
        s.DownCCD_1SetPram1(New Coord_XY(1, 1), New Coord_XY(10, 0))
        s.DownCCD_2SetPram2(New Coord_XY(1, 3), New Coord_XY(14, 0))
        s.DownCCD_3Root(sinA, cosA, k, err, deg)
        Near(0.000001, -1, sinA, 0, cosA, 2, k, -90, deg, 0, err)
    End Sub

    <Fact>
    Public Sub GetM_T_ChangAB_SolvesCameraOffsetThatMapsPointBack()
        Dim s = Sys()
        ' M (130, -10) seen at T (1, 2) from axis (120, 30): A = 130 - 120 - 1, B = -10 + 30 + 2.
        Dim ab = s.GetM_T_ChangAB(New Coord_XY(130, -10), New Coord_XY(120, 30), New Coord_XY(1, 2))
        Near(0.000001, 9, ab.X, 22, ab.Y)
        s.UpdateTwoCcdCoordExchang(ab.X, ab.Y)
        Dim m As Coord_XY = Nothing
        s.GetCoordChang_UpCCD(New Coord_XY(1, -0.5), New Coord_XY(120, 30), m)   ' Tno (1, -0.5) is T (1, 2)
        Near(0.000001, 130, m.X, -10, m.Y)
    End Sub

    <Fact>
    Public Sub CenterOfCircle_FromSixPoints()
        Dim pts = {New Coord_XY(8, 4), New Coord_XY(3, 9), New Coord_XY(-2, 4), New Coord_XY(3, -1), New Coord_XY(6, 8), New Coord_XY(0, 0)}
        For i = 0 To 5
            HC_MachineSystemTwoCCD.SetCenterOfCirclePoint(i, pts(i))
        Next
        Dim c = HC_MachineSystemTwoCCD.GetCenterOfCircle_6Point()   ' all on radius 5 about (3, 4)
        Near(0.000001, 3, c.X, 4, c.Y)
    End Sub

    <Fact>
    Public Sub TnoAndT_RoundTrip()
        Dim s = Sys(), t As Coord_XYA = Nothing, tno As Coord_XYA = Nothing
        s.GetCoordChang_UpCCD_TnoToT(New Coord_XYA(1, 2, 0), t)
        Near(0.000001, -4, t.X, 2, t.Y, 90, t.A)
        s.GetCoordChang_UpCCD_TToTno(New Coord_XYA(t.X, t.Y, t.GetReg_FromCurrentDeg), tno)
        Near(0.000001, 1, tno.X, 2, tno.Y, 0, tno.A)
        ' Through M_Y0 and back: Tno (1, 2) at 30° seen from axis (120, 30).
        Dim m As Coord_XY = Nothing, mDir As Coord_XY = Nothing
        s.GetPastePointY0_M(New Coord_XY(120, 30), 1, 2, Math.PI / 6, m, mDir)
        Near(0.000001, 126, m.X, -12, m.Y)
        s.GetPasteTpRecordInTno(m, mDir, New Coord_XY(120, 30), tno)
        Near(0.000001, 1, tno.X, 2, tno.Y, 30, tno.A)
    End Sub

End Class
