Imports CalneRen

' Numbers worked out by hand. The machine below: Old->M unchanged; Tno->T turns 90° and doubles,
' so Tno (x, y) is T (-2y, 2x); the up camera centre at axis (0, 0) is M (10, 20) and a T point
' seen at axis (ax, ay) is M_Y0 (10 + ax + T.X, 20 - ay - T.Y); trigger X 300 with the suction
' (head) centre at the M origin; laser centre (100, 50).
Public Class CoordTests

    Friend Shared Function Sys() As HC_MachineSystemTwoCCD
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
        Dim pts = {New Coord_XY(8, 4), New Coord_XY(3, 9), New Coord_XY(-2, 4), New Coord_XY(6, 8), New Coord_XY(0, 8), New Coord_XY(7, 7)}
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

    ' The head part point: Old (5, 0) with C at 10°; the suction centre is the origin, so turning
    ' 90° brings it to (0, 5).
    <Fact>
    Public Sub JustCAD_TnoOld_GivesAxisTargetRatioAndBackSee()
        Dim r As New MathResultHc
        ' Repair X 0.1001 is divided by the ratio 1.001 (0.1) and CAD (20.1, 0) maps to M
        ' (110 + 20.1 * 1.001, -10); CAD 90° against the part's 0° is a 90° turn.
        Sys().GetPasteAxisCoord_JustCAD_TnoOld(TnoMarks(0), TnoMarks(1), New PastePointWL(20, 0, 90), New RepairCoord(0.1001, 0, 0),
                                               New CCDResultTP(5, 0, 0, 10), HC_MachineSystemBackSeeMod.BackSee_FpcCentorWithRepair, r)
        With r.CCDPasteAxisCoordToGo
            Near(0.000001, 430.1201, .CoordABS_X, 15, .CoordABS_Y, 100, .CoordABS_Deg)
        End With
        Near(0.000001, 1.001, r.OutBigSmall_TwoMarkCheLiangChuCAD_BiLi, 0.04, r.OutBigSmall_TwoMarkCheLiangJianCAD_mm, 40.04, r.OutBigSmall_TwoMarkCheLiangLong_mm,
             130.1201, r.PastePointAfterRepairY0_M.X, 120.1201, r.BackSeeAxisCoord.X, 30, r.BackSeeAxisCoord.Y)
    End Sub

    <Fact>
    Public Sub PtoP_WithoutMark_TnoOld_GivesAxisTargetAndBothBackSees()
        Dim go As New AxisPastePointToGo, fpc As Coord_XY = Nothing, head As Coord_XY = Nothing, p As Coord_XY = Nothing, pDir As Coord_XY = Nothing
        ' Paste point Tno (0, 0) at -90° from axis (120, 30) is T (0, 0) at 0°; repair X 1 along it
        ' gives M (131, -10) at 0°. The part (5, 0) at -90° turns 90°.
        Sys().GetPasteAxisCoord_PtoP_WithoutMark_TnoOld(New PtP_PastePointCCD(New Coord_XY(120, 30), New Coord_XYA(0, 0, -Math.PI / 2)), New RepairCoord(1, 0, 0),
                                                        New CCDResultTP(5, 0, -Math.PI / 2, 10), go, fpc, p, pDir, head)
        ' Head centre at X 431 is M (131, 0), table at Y 15: Y0 point (131, -15).
        Near(0.000001, 431, go.CoordABS_X, 15, go.CoordABS_Y, 100, go.CoordABS_Deg, 131, p.X, -10, p.Y, 121, fpc.X, 30, fpc.Y, 121, head.X, 35, head.Y)
    End Sub

    <Fact>
    Public Sub PtoP_WithMark_TnoOld_PastesOnMeasuredPoint()
        Dim r As New MathResultHc
        ' Measured paste point Tno (0, 0) from axis (120, 30) is M (130, -10); through the marks and
        ' back it stays there.
        Sys().GetPasteAxisCoord_PtoP_WithMark_TnoOld(TnoMarks(0), TnoMarks(1), New PastePointWL(0, 0, 90), New RepairCoord, New CCDResultTP(5, 0, 0, 10),
                                                     New PtP_PastePointCCD(New Coord_XY(120, 30), New Coord_XYA(0, 0, 0)), HC_MachineSystemBackSeeMod.BackSee_HeadCentorWithRepair, r)
        With r.CCDPasteAxisCoordToGo
            Near(0.000001, 430, .CoordABS_X, 15, .CoordABS_Y, 100, .CoordABS_Deg, 120, r.BackSeeAxisCoord.X, 35, r.BackSeeAxisCoord.Y)
        End With
    End Sub

    <Fact>
    Public Sub BackSee_T_M_AddsBothRepairsScaledByRatio()
        Dim bs As Coord_XY = Nothing, bili, mm As Double
        Dim tm = Marks(New Coord_XY(0.04, 0))
        ' Repairs (0.1001, 0) + (0, 0.2002) over 1.001 put CAD (20.1, 0.2) at M (130.1201, -9.7998).
        Sys().GetPastePointBackSeeCoord_T_M(tm(0), tm(1), New PastePointWL(20, 0, 0), New RepairCoord(0.1001, 0, 0), New RepairCoord(0, 0.2002, 0), bs, bili, mm)
        Near(0.000001, 120.1201, bs.X, 29.7998, bs.Y, 1.001, bili, 0.04, mm)
    End Sub

    <Fact>
    Public Sub TwoMarkLongEorr_Tno_GivesDifferenceAndRatio()
        Dim bili, cad, m As Double
        Dim d = Sys().GetTwoMarkLongEorr_AbsMM_Tno(TnoMarks(0), TnoMarks(1), bili, cad, m)
        Near(0.000001, 0.04, d, 1.001, bili, 40, cad, 40.04, m)
    End Sub

    <Fact>
    Public Sub GetGotoCenterCoord_TakesTheSmallerTurn()
        Dim err As Boolean, msg As String = "", x, c As Double
        ' Head centre at X 300 is the origin; point (3, 4) reaches the origin by moving X -5 and
        ' turning -53.1301° (the other root turns 126.87°).
        Sys().GetGotoCenterCoord(New CCDResultTP_WithAxisX(3, 4, 10, 300), err, msg, x, c)
        Assert.False(err)
        Near(0.000001, 295, x, -43.1301, c)
        ' Point (95, 0) level with the head centre (100, 0) at X 400: the cos of the turn-0 root comes
        ' out just past 1, and X and C come back unchanged with the error flag set.
        Sys().GetGotoCenterCoord(New CCDResultTP_WithAxisX(95, 0, 10, 400), err, msg, x, c)
        Assert.True(err)
        Near(0, 400, x, 10, c)
    End Sub

    <Fact>
    Public Sub TwoAndFourPointsToOne()
        Dim s = Sys(), err As Boolean, msg As String = ""
        ' At X 310 and C 90°, CCD (x, y) is (y, 10 - x) at the trigger with C 0.
        Dim two As New CCDResultTP_TwoToOne
        s.GetCcdTwoPointToOnePointInTrig_Head(New CCDResultTP_WithAxisX(5, 0, 90, 310), New CCDResultTP_WithAxisX(5, 10, 90, 310), True, err, msg, two)
        Assert.False(err)
        Near(0.000001, 0, two.CCD_X, 5, two.CCD_Y, 0, two.CCD_A_Reg, 10, two.TwoPointInHead_CheLiangLong)
        ' P1..P4 at (0, 0), (0, 2), (4, 0), (4, 2): centre (2, 1), P1->P3 and P2->P4 along 0°.
        Dim four As New CCDResultTP_4ToOne
        s.GetCcd4PointToOnePointInTrig_Head(New CCDResultTP_WithAxisX(10, 0, 90, 310), New CCDResultTP_WithAxisX(8, 0, 90, 310),
                                            New CCDResultTP_WithAxisX(10, 4, 90, 310), New CCDResultTP_WithAxisX(8, 4, 90, 310), err, msg, four)
        Assert.False(err)
        Near(0.000001, 2, four.CCD_X, 1, four.CCD_Y, 0, four.CCD_A_Reg, 4, four.TwoPointInHead_CheLiangLongP13, 4, four.TwoPointInHead_CheLiangLongP24)
    End Sub

    <Fact>
    Public Sub LaserCvlCoord_2Point_ABS_GivesCutterTriggersAndHandTable()
        Dim cvlX, startY, len, m1X, m1C, m2X, m2C, fd, handX As Double, err As Boolean, msg As String = ""
        ' Laser (x, y) is M (100 + x, 50 - y). S1/S2 midpoint (175, 60): cutter X 475, start Y -60.
        ' M1/M2 become (115, 25)/(235, 25), 65 from the head centre (175, 0): X 365/235, turns
        ' +-22.6199° (atan 25/60) on top of C 5. Hand-table S2 lies 150 left of S2: one warning.
        Answering(Sub() Sys().GetLaserCvlCoord_2Point_ABS(New Coord_XY(0, 0), New Coord_XY(150, -20), New Coord_XY(15, -35), New Coord_XY(135, -35), New Coord_XY(0, -20), 5, False,
                                                          cvlX, startY, len, m1X, m1C, m2X, m2C, fd, handX, err, msg))
        Assert.Single(Messages)
        Assert.False(err)
        Near(0.000001, 475, cvlX, -60, startY, 20, len, 365, m1X, 27.6199, m1C, 235, m2X, -17.6199, m2C, -60, fd, 325, handX)
    End Sub

    <Fact>
    Public Sub GetP1P2P3P4_FromLine_GivesCornersAndCentre()
        Dim g As New GetP1P2P3P4_FromLine, pts() As Coord_XY = Nothing, c As New Coord_XYA
        g.GetLine_RegionPoins(New Coord_XY(0, 0), New Coord_XY(10, 0), 5, pts)
        Near(0.02, 0, pts(0).X, 5, pts(0).Y, 10, pts(1).X, 5, pts(1).Y, 10, pts(2).X, -5, pts(2).Y, 0, pts(3).X, -5, pts(3).Y)
        g.GetLine_RegionPoins(New Coord_XY(0, 0), New Coord_XY(10, 0), 5, c)
        Near(0.1, 5, c.X, 0, c.Y, 0, c.A)
        ' Both line points on one spot give no rectangle.
        Assert.Throws(Of ApplicationException)(Sub() g.GetLine_RegionPoins(New Coord_XY(3, 3), New Coord_XY(3, 3), 5, c))
    End Sub

End Class
