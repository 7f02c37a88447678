Imports System.Reflection
Imports CalneRen

' Form_Easy opened through ShowForm_WithParam on the CoordTests machine; each output box is checked
' against the member called directly with the same numbers.
Public Class FormEasyTests

    ''' <summary>
    ''' Takes the last Form_Easy in Application.OpenForms as the one ShowForm_WithParam just showed,
    ''' so a test that opens a second form (BtShowObject) must fetch that one the same way.
    ''' </summary>
    Private Shared Function Open(s As HC_MachineSystemTwoCCD) As Form_Easy
        s.ShowForm_WithParam()
        Return Application.OpenForms.OfType(Of Form_Easy)().Last()
    End Function

    ''' <summary>
    ''' Reads a non-public instance property of the form by name through reflection; a misspelt box
    ''' name makes GetProperty return Nothing, and the GetValue call then throws instead of silently
    ''' reading a wrong box.
    ''' </summary>
    Private Shared Function Tb(f As Form_Easy, name As String) As TextBox
        Return CType(GetType(Form_Easy).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), TextBox)
    End Function

    ' "box=value box=value ..."
    Private Shared Sub Fill(f As Form_Easy, spec As String)
        ' Pairs are split on single spaces and then on "=", so a value can't contain a space;
        ' "TextBCCDMachineX=" yields an empty string and clears that box.
        For Each kv In spec.Split(" "c)
            Tb(f, kv.Split("="c)(0)).Text = kv.Split("="c)(1)
        Next
    End Sub

    ' Pairs of (box, expected value).
    Private Shared Sub Shows(f As Form_Easy, ParamArray boxValue() As Object)
        ' The expected value is turned into text with CStr before comparing, so the box must hold
        ' exactly the string CStr gives for the number the direct call returned, e.g. 1.5 must
        ' read "1.5".
        For i = 0 To boxValue.Length - 1 Step 2
            Assert.Equal(CStr(boxValue(i + 1)), Tb(f, boxValue(i)).Text)
        Next
    End Sub

    ' A button clicks only while its tab page is shown.
    Private Shared Sub Click(ParamArray bts() As Button)
        ' Each button's grandparent is cast to TabPage, which assumes the button sits inside one
        ' container, such as a GroupBox, on its page; a button placed straight on the page would
        ' fail the cast.
        Answering(Sub() Array.ForEach(bts, Sub(b)
                                               Dim tp = CType(b.Parent.Parent, TabPage)
                                               CType(tp.Parent, TabControl).SelectedTab = tp
                                               b.PerformClick()
                                           End Sub))
        ' Messages is checked once after the whole batch, so a message raised by any button in the
        ' list fails the test, not only the last one.
        Assert.Empty(Messages)
    End Sub

    ' Two marks, paste point, repair, back-see repair and TP as in CoordTests.
    Private Const Root = "TM1_Axis_PositionX=100 TM1_Axis_PositionY=30 TM1_CCDup_TnoX=0 TM1_CCDup_TnoY=0 TMark1_WL_CoordX=0 TMark1_WL_CoordY=0 " &
        "TM2_Axis_PositionX=140 TM2_Axis_PositionY=30 TM2_CCDup_TnoX=0 TM2_CCDup_TnoY=-0.02 TMark2_WL_CoordX=40 TMark2_WL_CoordY=0 " &
        "TPastePoint_WL_CoordX=20 TPastePoint_WL_CoordY=0 TPastePoint_WL_CoordA=90 TPasteRepair_WL_CoordX=0.1001 TPasteRepair_WL_CoordY=0 TTPasteRepair_WL_CoordA=0 " &
        "TPasteBackSeeRepair_WL_CoordX=0 TPasteBackSeeRepair_WL_CoordY=0.2002 TPasteBackSeeRepair_WL_CoordA_Deg=0 " &
        "TTP_TrigPoint_CCD_Old_X=5 TTP_TrigPoint_CCD_Old_Y=0 TTP_TrigPoint_CCD_Old_A=0 T_CurrentAxisC_AngleDeg=10"
    ''' <summary>
    ''' Same numbers as the Root text in the order axis position, CCDup Tno, WL coordinate: mark 1
    ''' at axis (100, 30), Tno (0, 0), WL (0, 0); mark 2 at axis (140, 30), Tno (0, -0.02), WL (40,
    ''' 0).
    ''' </summary>
    Private Shared ReadOnly M As CCDResultMark() = {New CCDResultMark(New Coord_XY(100, 30), New Coord_XY(0, 0), New Coord_XY(0, 0)),
                                                    New CCDResultMark(New Coord_XY(140, 30), New Coord_XY(0, -0.02), New Coord_XY(40, 0))}
    ''' <summary>
    ''' Wl, Rp, Bs and Tp repeat the paste point (20, 0, 90), repair (0.1001, 0, 0), back-see repair
    ''' (0, 0.2002, 0) and TP (5, 0, 0) with axis C at 10 from Root, so the direct calls and the
    ''' form work from identical inputs.
    ''' </summary>
    Private Shared ReadOnly Wl As New PastePointWL(20, 0, 90), Rp As New RepairCoord(0.1001, 0, 0), Bs As New RepairCoord(0, 0.2002, 0), Tp As New CCDResultTP(5, 0, 0, 10)

    ''' <summary>
    ''' Besides the seven boxes named by the caller, the same two PastePointY0 boxes are checked for
    ''' every page that uses this helper.
    ''' </summary>
    Private Shared Sub ShowsPaste(f As Form_Easy, r As MathResultHc, x As String, y As String, a As String, bili As String, mm As String, bsX As String, bsY As String)
        Shows(f, x, r.CCDPasteAxisCoordToGo.CoordABS_X, y, r.CCDPasteAxisCoordToGo.CoordABS_Y, a, r.CCDPasteAxisCoordToGo.CoordABS_Deg,
              bili, r.OutBigSmall_TwoMarkCheLiangChuCAD_BiLi, mm, r.OutBigSmall_TwoMarkCheLiangJianCAD_mm, bsX, r.BackSeeAxisCoord.X, bsY, r.BackSeeAxisCoord.Y,
              "PastePointY0_M_X", r.PastePointAfterRepairY0_M.X, "PastePointY0Dir_M_Y", r.PastePointAfterRepairY0Dir_M.Y)
    End Sub

    <Fact>
    Public Sub ShowForm_WithParam_ShowsValuesAndHandsItsObject()
        Dim s = CoordTests.Sys()
        Using f = Open(s)
            ' Assert.Same shows the form keeps the very object it was handed, so later changes
            ' made through the form reach the caller's system.
            Assert.Same(s, f.HC_CCD_System5Fuction)
            Shows(f, "TextB_OM_sin", 0, "TextB_OM_cos", 1, "TextB_tnoT_sin", 1, "TextB_tnoT_k", 2, "TextBCCDMachineX", 300, "TextBCCDMachineY", 0,
                  "TextBCCD2CenterInM_x", 0, "TextMT_AB_X", 10, "TextMT_AB_Y", 20, "tbLaserCenterM_A", 100, "tbLaserCenterM_B", 50)
        End Using
    End Sub

    <Fact>
    Public Sub CreateObject_FromBoxes_ShowObjectOpensIt_EmptyBoxGivesMessage()
        Using f = Open(CoordTests.Sys())
            ' Only two boxes are changed; every other box keeps the value shown from the system,
            ' which is why the check below expects the original 2, 300, 10, 20, 100 and 50 next to
            ' the new 1.5 and 400.
            Fill(f, "TextB_OM_k=1.5 TextBCCD2CenterInM_x=400")
            Click(f.BtCreateObject)
            Dim s = f.HC_CCD_System5Fuction
            Assert.Equal({1.5, 2, 300, 400, 10, 20, 100, 50}, {s.ChangCoord_Old_M.Get_K, s.ChangCoord_Tno_T.Get_K, s.CCD_UpTrigMachinePositino_X_inside, s.UpSuctionTrigPositinoCenterInM_inside.X,
                                                           s.ChangCoord_M_T.Get_A, s.ChangCoord_M_T.Get_B, s.X0_LaserCenterInM_X_A, s.X0_LaserCenterInM_Y_B})
            Fill(f, "TextBCCDMachineX=")
            ' Run through Answering directly rather than Click, because a message is expected here
            ' and Click would reject it.
            Answering(Sub() f.BtCreateObject.PerformClick())
            Assert.Contains("数值出错", Assert.Single(Messages))
            ' A create that fails on the empty box leaves the object made by the earlier
            ' successful click in place.
            Assert.Same(s, f.HC_CCD_System5Fuction)
            Click(f.BtShowObject)
            Using g = Application.OpenForms.OfType(Of Form_Easy)().Last()
                Assert.NotSame(f, g)
                Shows(g, "TextB_OM_k", 1.5, "TextBCCD2CenterInM_x", 400)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SystemPage_LaserHeadCentreAndRepairRatio()
        Dim s = CoordTests.Sys(), ab As New Coord_XY
        Using f = Open(s)
            Fill(f, "TextBox65=1 TextBox66=2 TextBox67=80 TextBox68=3 TextBox69=30 TextBCCD2CenterInM_x=5 TextBCCD2CenterInM_y=6")
            Click(f.Button29, f.bt_ChangHeadCenter, f.bt_IsUseRepairBiLi)
            ' A fresh CoordTests system computes the expected laser centre, so the result does not
            ' depend on what the clicks have already changed in s; the five numbers match
            ' TextBox65 to TextBox69.
            CoordTests.Sys().RootLaser_EveryPoint_NoSameHight(1, 2, 80, 3, 30, ab)
            Shows(f, "tbLaserCenterM_A", ab.X, "tbLaserCenterM_B", ab.Y)
            Assert.Equal({5.0, 6.0}, {s.UpSuctionTrigPositinoCenterInM_inside.X, s.UpSuctionTrigPositinoCenterInM_inside.Y})
            ' The first click on bt_IsUseRepairBiLi leaves the flag False and the second click
            ' below sets it True.
            Assert.False(s.IsRepairCoordUseBili_flag_inside)
            Click(f.bt_IsUseRepairBiLi)
            Assert.True(s.IsRepairCoordUseBili_flag_inside)
        End Using
    End Sub

    <Fact>
    Public Sub Mark_GivesAxisCoordOfAnyPoint()
        Dim s = CoordTests.Sys(), r As Coord_XY = Nothing
        Using f = Open(s)
            Fill(f, "TextMark1AxisX=100 TextMark1AxisY=30 TextMark1WL_X=1 TextMark1WL_Y=2 TextAnyPointWL_X=11 TextAnyPointWL_Y=7")
            Click(f.BtRootMark)
            s.GetCCDMarkAxisCoord(New Coord_XY(100, 30), New Coord_XY(1, 2), New Coord_XY(11, 7), r)
            Shows(f, "TextCCDAnyPointAxis_X", r.X, "TextCCDAnyPointAxis_Y", r.Y)
        End Using
    End Sub

    <Fact>
    Public Sub JustCADPaste_TnoAndTM()
        Dim s = CoordTests.Sys(), r1 As New MathResultHc, r2 As New MathResultHc
        Using f = Open(s)
            Fill(f, Root)
            ' Index 2 is the back-see mode the expected values are computed with, so the test
            ' relies on that entry matching BackSee_FpcCentorWithRepair.
            f.ComboBox1.SelectedIndex = 2
            s.GetPasteAxisCoord_JustCAD_TnoOld(M(0), M(1), Wl, Rp, Tp, HC_MachineSystemBackSeeMod.BackSee_FpcCentorWithRepair, r1)
            Click(f.BtRootPaste)
            ShowsPaste(f, r1, "TextAxisMoveX", "TextAxisMoveY", "TextAxisMoveA", "TextBigSmall_Bili", "TextBigSmall_mm", "tbJustCADBackSeeX", "tbJustCADBackSeeY")
            s.GetPasteAxisCoord_JustCAD_T_M(M(0), M(1), Wl, Rp, Tp, HC_MachineSystemBackSeeMod.BackSee_FpcCentorWithRepair, r2)
            ' Button38 writes to the same output boxes as BtRootPaste, so this second check reads
            ' the T_M result over the TnoOld one.
            Click(f.Button38)
            ShowsPaste(f, r2, "TextAxisMoveX", "TextAxisMoveY", "TextAxisMoveA", "TextBigSmall_Bili", "TextBigSmall_mm", "tbJustCADBackSeeX", "tbJustCADBackSeeY")
        End Using
    End Sub

    <Fact>
    Public Sub BackSee_TnoAndTM()
        Dim s = CoordTests.Sys(), r1 As Coord_XY = Nothing, r2 As Coord_XY = Nothing
        Using f = Open(s)
            Fill(f, Root)
            ' The two buttons write to separate boxes, TnoOld results to TextBackSeeAxisCoord and
            ' T_M results to CCDBackSee, so both can be checked after one pass.
            Click(f.BtRootBackSee, f.Button39)
            s.GetPastePointBackSeeCoord_TnoOld(M(0), M(1), Wl, Rp, Bs, r1)
            s.GetPastePointBackSeeCoord_T_M(M(0), M(1), Wl, Rp, Bs, r2)
            Shows(f, "TextBackSeeAxisCoordX", r1.X, "TextBackSeeAxisCoordY", r1.Y, "CCDBackSeeX", r2.X, "CCDBackSeeY", r2.Y)
        End Using
    End Sub

    <Fact>
    Public Sub PtoP_WithoutAndWithMark()
        Dim s = CoordTests.Sys()
        ' A lambda so each direct call gets its own new PtP_PastePointCCD, and no call sees
        ' changes another might make to a shared instance.
        Dim ptp = Function() New PtP_PastePointCCD(New Coord_XY(120, 30), New Coord_XYA(0, 0, -1.5))
        ' These repair and TP values mirror the Tno-page boxes filled below (repair 1, 0, 0; TP 5,
        ' 0, -1.5, axis C 10), not the Rp and Tp used for the mark pages.
        Dim rpP As New RepairCoord(1, 0, 0), tpP As New CCDResultTP(5, 0, -1.5, 10)
        Using f = Open(s)
            Fill(f, Root & " tb_ccdPastePointAxis_X=120 tb_ccdPastePointAxis_Y=30 tb_ccdPastePoint_X_Tno=0 tb_ccdPastePoint_Y_Tno=0 tb_ccdPastePoint_A_Reg=-1.5 " &
                 "TPasteRepair_Tno_CoordX=1 TPasteRepair_Tno_CoordY=0 TPasteRepair_Tno_Angle_Deg=0 tbTP_TrigPoint_CCD_Old_X=5 tbTP_TrigPoint_CCD_Old_Y=0 tbTP_TrigPoint_CCD_Old_A_Reg=-1.5 Tb_CurrentAxisC_AngleDeg=10")
            ' True pairs the TnoOld call with Button31 and False the TM call with Button42; both
            ' write the same boxes, so each pass checks only its own button's output.
            For Each tno In {True, False}
                Dim go As New AxisPastePointToGo, bs As Coord_XY = Nothing, p As Coord_XY = Nothing, pDir As Coord_XY = Nothing
                If tno Then s.GetPasteAxisCoord_PtoP_WithoutMark_TnoOld(ptp(), rpP, tpP, go, bs, p, pDir) Else s.GetPasteAxisCoord_PtoP_WithoutMark_TM(ptp(), rpP, tpP, go, bs, p, pDir)
                Click(If(tno, f.Button31, f.Button42))
                Shows(f, "tbAxisMoveX", go.CoordABS_X, "tbAxisMoveY", go.CoordABS_Y, "tbAxisMoveA_Deg", go.CoordABS_Deg, "tbPtP_BackSeeX", bs.X, "tbPtP_BackSeeY", bs.Y,
                      "PastePointY0_M_Y", p.Y, "PastePointY0Dir_M_X", pDir.X)
            Next
            ' Index 1 is taken to match BackSee_HeadCentorWithRepair, the mode passed to the two
            ' WithMark calls below.
            f.ComboBox1.SelectedIndex = 1
            For Each tno In {True, False}
                Dim r As New MathResultHc
                If tno Then
                    s.GetPasteAxisCoord_PtoP_WithMark_TnoOld(M(0), M(1), Wl, Rp, Tp, ptp(), HC_MachineSystemBackSeeMod.BackSee_HeadCentorWithRepair, r)
                Else
                    s.GetPasteAxisCoord_PtoP_WithMark_T_M(M(0), M(1), Wl, Rp, Tp, ptp(), HC_MachineSystemBackSeeMod.BackSee_HeadCentorWithRepair, r)
                End If
                Click(If(tno, f.Button40, f.Button41))
                ShowsPaste(f, r, "TextAxisMoveX_PtoP", "TextAxisMoveY_PtoP", "TextAxisMoveA_PtoP", "TextBigSmall_Bili_PtoP", "TextBigSmall_mm_PtoP", "tbPtP_BackSeeX", "tbPtP_BackSeeY")
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AngleConversion()
        Dim s = CoordTests.Sys()
        Using f = Open(s)
            Fill(f, "tb_Deg2Reg_Deg=90 tb_Reg2Deg_Reg=1")
            Click(f.bt_Deg2Reg, f.bt__Reg2Deg)
            ' Expected values come from the system's own conversion methods with the same inputs,
            ' not from fixed constants.
            Shows(f, "tb_Deg2Reg_Reg", s.ChangAngleDegToReg(90), "tb_Reg2Deg_Deg", s.ChangAngleRegToDeg(1))
        End Using
    End Sub

    <Fact>
    Public Sub DownAndUpCalibration()
        ' A separate system d gives the expected numbers; v(0..4) hold the down results and
        ' v(5..9) the up results, in the order sin, cos, k, error, angle of the boxes checked
        ' below.
        Dim d As New HC_MachineSystemTwoCCD, v(9) As Double
        d.DownCCD_1SetPram1(New Coord_XY(1, 1), New Coord_XY(10, 0))
        d.DownCCD_2SetPram2(New Coord_XY(1, 3), New Coord_XY(14, 0))
        d.DownCCD_3Root(v(0), v(1), v(2), v(3), v(4))
        d.UpCCD_1SetPram1(New Coord_XY(3, 4), New Coord_XY(7, 8))
        d.UpCCD_2SetPram2(New Coord_XY(4, 4), New Coord_XY(7, 6))
        d.UpCCD_3Root(v(5), v(6), v(7), v(8), v(9))
        Using f = Open(CoordTests.Sys())
            Fill(f, "tbDownOldX1=1 tbDownOldY1=1 tbDownAxisX1=10 tbDownAxisY1=0 tbDownOldX2=1 tbDownOldY2=3 tbDownAxisX2=14 tbDownAxisY2=0 " &
                 "tbUpTnoX1=3 tbUpTnoY1=4 tbUpAxisX1=7 tbUpAxisY1=8 tbUpTnoX2=4 tbUpTnoY2=4 tbUpAxisX2=7 tbUpAxisY2=6")
            ' The click order mirrors the calls on d: first pair, second pair, then the angle
            ' root, once for the down page and once for the up page.
            Click(f.Button32, f.Button33, f.btGetAngleM, f.Button34, f.Button35, f.btGetAngleT)
            Shows(f, "tbSinM", v(0), "tbCosM", v(1), "tbKvalueM", v(2), "tbEorrM", v(3), "tbAngleM", v(4),
                  "tbSinT", v(5), "tbCosT", v(6), "tbKvalueT", v(7), "tbEorrT", v(8), "tbAngleT", v(9))
        End Using
    End Sub

    <Fact>
    Public Sub CircleCentre_FromSixBoxes()
        Using f = Open(CoordTests.Sys())
            ' All six points lie on the circle with centre (3, 4) and radius 5, e.g. (6, 8) is 3
            ' and 4 away and (8, 4) is 5 away, so X must be 3.
            Fill(f, "tb_X1=8 tb_Y1=4 tb_X2=3 tb_Y2=9 tb_X3=-2 tb_Y3=4 tb_X4=6 tb_Y4=8 tb_X5=0 tb_Y5=8 tb_X6=7 tb_Y6=7")
            Click(f.Button36)
            Dim c = HC_MachineSystemTwoCCD.GetCenterOfCircle_6Point()
            Assert.Equal(3, c.X, 6)
            Shows(f, "tbCircleCenter_X", c.X, "tbCircleCenter_Y", c.Y)
        End Using
    End Sub

    <Fact>
    Public Sub MT_Offset()
        Dim s = CoordTests.Sys()
        Using f = Open(s)
            Fill(f, "tbXYm_X=130 tbXYm_Y=-10 tb_CurrentAxis_X=120 tb_CurrentAxis_Y=30 tb_KnowPoit_InT_X=1 tb_KnowPoit_InT_Y=2")
            Click(f.Button37)
            ' Same three points as the boxes: XYm (130, -10), current axis (120, 30), known point
            ' in T (1, 2).
            Dim ab = s.GetM_T_ChangAB(New Coord_XY(130, -10), New Coord_XY(120, 30), New Coord_XY(1, 2))
            Shows(f, "tbMT_A", ab.X, "tbMT_B", ab.Y)
        End Using
    End Sub

    <Fact>
    Public Sub TwoMarkLength()
        Dim s = CoordTests.Sys(), bili, cad, lm As Double
        Using f = Open(s)
            Fill(f, Root)
            Click(f.btTwoMarkLong)
            ' Arguments are evaluated left to right, so the call has already filled bili by the
            ' time bili itself is boxed into the list; the mm box is compared with the returned
            ' value.
            Shows(f, "TextBigSmall_mm", s.GetTwoMarkLongEorr_AbsMM_Tno(M(0), M(1), bili, cad, lm), "TextBigSmall_Bili", bili)
            ' Marks on one spot: the function's own message, the result boxes as they were
            Fill(f, "TMark2_WL_CoordX=0")
            Answering(Sub() f.btTwoMarkLong.PerformClick())
            Assert.Contains("两Mark点的距离为0", Assert.Single(Messages))
            ' bili still holds the earlier result, so this shows the click left the ratio box as
            ' it was.
            Shows(f, "TextBigSmall_Bili", bili)
        End Using
    End Sub

End Class
