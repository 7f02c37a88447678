Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.ToolBlock
Imports System.Math
Imports CalneRen.HC_ImageProcess
Imports Cognex.VisionPro.CalibFix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Easy
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents tbLaserCenterM_B As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents tbLaserCenterM_A As System.Windows.Forms.TextBox
    Friend WithEvents Label120 As System.Windows.Forms.Label

    ''' <summary>
    ''' Declared without New, so this file does not create the instance. It is Public, so code
    ''' outside the form can read or replace it at any time. Values cached from it can go stale
    ''' after such a replacement.
    ''' </summary>
    Public HC_CCD_System5Fuction As Coord_T_Coord.HC_MachineSystemTwoCCD
    ''' <summary>
    ''' Dim at class level makes this field Private to the form. It starts as False until some code
    ''' assigns it.
    ''' </summary>
    Dim TrueOrFalse As Boolean

    '读数的做法同 FormProduceAddHelper_Dir.btOK_Click: 转换放在 Try 里, 不是数字时提示; 计算函数抛出的提示(如两Mark同点)照原文显示
    Private Sub Calc(ByVal job As Action)
        ' Only two failure kinds are handled here. InvalidCastException comes from text that is
        ' not a number. ApplicationException carries a message from the calculation, which is
        ' shown unchanged. Any other exception, such as one from calling a method before the
        ' object exists, leaves this Sub.
        Try
            job()
        Catch ex As InvalidCastException
            MessageBox.Show("你输入的数值出错！请重新输入数字！")
        Catch ex As ApplicationException
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Function N(ByVal tb As TextBox) As Double
        ' VB converts the string to Double here. Empty or non-numeric text throws
        ' InvalidCastException, which Calc turns into the re-enter-a-number prompt.
        Return CType(tb.Text, Double)
    End Function
    ''' <summary>
    ''' The arguments are read before any calculation starts. One bad box therefore aborts the whole
    ''' job before anything is computed or written out.
    ''' </summary>
    Private Function XY(ByVal x As TextBox, ByVal y As TextBox) As Coord_XY
        Return New Coord_XY(N(x), N(y))
    End Function
    Private Sub Out(ByVal p As Coord_XY, ByVal x As TextBox, ByVal y As TextBox)
        ' The Double values are put into Text by implicit conversion, so the boxes show the
        ' default string form of each number.
        x.Text = p.X
        y.Text = p.Y
    End Sub

    '贴附计算页的输入: 两Mark, 贴附点, 修正, 取料点, 回拍方式
    Private Function Marks() As CCDResultMark()
        ' Element 0 is Mark 1 and element 1 is Mark 2. Each mark combines three things: the axis
        ' position, the upper-camera Tno result and the WL coordinate of that mark. Callers pass
        ' m(0) and m(1) in that order.
        Return {New CCDResultMark(XY(TM1_Axis_PositionX, TM1_Axis_PositionY), XY(TM1_CCDup_TnoX, TM1_CCDup_TnoY), XY(TMark1_WL_CoordX, TMark1_WL_CoordY)),
                New CCDResultMark(XY(TM2_Axis_PositionX, TM2_Axis_PositionY), XY(TM2_CCDup_TnoX, TM2_CCDup_TnoY), XY(TMark2_WL_CoordX, TMark2_WL_CoordY))}
    End Function
    Private Function PasteWL() As PastePointWL
        Return New PastePointWL(N(TPastePoint_WL_CoordX), N(TPastePoint_WL_CoordY), N(TPastePoint_WL_CoordA))
    End Function
    Private Function Repair() As RepairCoord
        Return New RepairCoord(N(TPasteRepair_WL_CoordX), N(TPasteRepair_WL_CoordY), N(TTPasteRepair_WL_CoordA))
    End Function
    Private Function TP() As CCDResultTP
        Return New CCDResultTP(N(TTP_TrigPoint_CCD_Old_X), N(TTP_TrigPoint_CCD_Old_Y), N(TTP_TrigPoint_CCD_Old_A), N(T_CurrentAxisC_AngleDeg))
    End Function
    Private Function Mode() As HC_MachineSystemBackSeeMod
        ' The combo index is cast straight to the enum, so item i maps to the member whose value
        ' is i. When nothing is selected the index is -1, and it is passed on without an error.
        Return CType(ComboBox1.SelectedIndex, HC_MachineSystemBackSeeMod)
    End Function
    'PtoP 的输入: 拍到的贴附点
    Private Function PtP() As PtP_PastePointCCD
        Return New PtP_PastePointCCD(XY(tb_ccdPastePointAxis_X, tb_ccdPastePointAxis_Y), New Coord_XYA(N(tb_ccdPastePoint_X_Tno), N(tb_ccdPastePoint_Y_Tno), N(tb_ccdPastePoint_A_Reg)))
    End Function
    ''' <summary>
    ''' The caller chooses the boxes for the move and the back-see result. The two repaired
    ''' paste-point pairs always go to the fixed PastePointY0 boxes, which PtoP_Click also
    ''' overwrites.
    ''' </summary>
    Private Sub ShowPaste(ByVal r As MathResultHc, ByVal x As TextBox, ByVal y As TextBox, ByVal a As TextBox, ByVal bili As TextBox, ByVal mm As TextBox, ByVal bsX As TextBox, ByVal bsY As TextBox)
        x.Text = r.CCDPasteAxisCoordToGo.CoordABS_X
        y.Text = r.CCDPasteAxisCoordToGo.CoordABS_Y
        a.Text = r.CCDPasteAxisCoordToGo.CoordABS_Deg
        bili.Text = r.OutBigSmall_TwoMarkCheLiangChuCAD_BiLi
        mm.Text = r.OutBigSmall_TwoMarkCheLiangJianCAD_mm
        Out(r.BackSeeAxisCoord, bsX, bsY)
        Out(r.PastePointAfterRepairY0_M, PastePointY0_M_X, PastePointY0_M_Y)
        Out(r.PastePointAfterRepairY0Dir_M, PastePointY0Dir_M_X, PastePointY0Dir_M_Y)
    End Sub

    Private Sub BtCreateObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCreateObject.Click
        ' Every box is read before the constructor runs, and only then is the field replaced. The
        ' toggle state TrueOrFalse is not reset, so the next bt_IsUseRepairBiLi click continues
        ' from the previous state. The last two arguments come from the laser-center boxes that
        ' Button29 fills.
        Calc(Sub() HC_CCD_System5Fuction = New Coord_T_Coord.HC_MachineSystemTwoCCD(N(TextB_OM_sin), N(TextB_OM_cos), N(TextB_OM_k), N(TextB_tnoT_sin), N(TextB_tnoT_cos), N(TextB_tnoT_k),
                 N(TextBCCDMachineX), XY(TextBCCD2CenterInM_x, TextBCCD2CenterInM_y), N(TextMT_AB_X), N(TextMT_AB_Y), N(tbLaserCenterM_A), N(tbLaserCenterM_B)))
    End Sub
    Private Sub BtShowObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtShowObject.Click
        ' This call is not wrapped in Calc, so its exceptions are not turned into message boxes.
        HC_CCD_System5Fuction.ShowForm_WithParam()
    End Sub
    Private Sub bt_ChangHeadCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_ChangHeadCenter.Click
        Calc(Sub() HC_CCD_System5Fuction.UpdateHeadCenterCoordInM(XY(TextBCCD2CenterInM_x, TextBCCD2CenterInM_y)))
    End Sub
    '对象默认按比例修正, 第一次点击关掉, 再点击打开
    Private Sub bt_IsUseRepairBiLi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_IsUseRepairBiLi.Click
        ' The value passed is the state from before the flip. The first click passes False and the
        ' label shows 否. The second click passes True and the label shows 是, and so on.
        HC_CCD_System5Fuction.SetRepairCoordUseBili(TrueOrFalse)
        bt_IsUseRepairBiLi.Text = "切换修正按比例(现:" & If(TrueOrFalse, "是", "否") & ")"
        TrueOrFalse = Not TrueOrFalse
    End Sub
    Private Sub Button29_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button29.Click
        Calc(Sub()
                 Dim ab As New Coord_XY
                 ' Five numbers from TextBox65 to TextBox69 are read. The result is shown in
                 ' tbLaserCenterM_A and tbLaserCenterM_B, and BtCreateObject_Click feeds those
                 ' boxes into a new object.
                 HC_CCD_System5Fuction.RootLaser_EveryPoint_NoSameHight(N(TextBox65), N(TextBox66), N(TextBox67), N(TextBox68), N(TextBox69), ab)
                 Out(ab, tbLaserCenterM_A, tbLaserCenterM_B)
             End Sub)
    End Sub

    Private Sub BtRootMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRootMark.Click
        Calc(Sub()
                 Dim r As Coord_XY = Nothing
                 ' Mark 1 is given as both its axis position and its WL coordinate, together with
                 ' any WL point. The call yields r, the camera axis coordinate for that point.
                 HC_CCD_System5Fuction.GetCCDMarkAxisCoord(XY(TextMark1AxisX, TextMark1AxisY), XY(TextMark1WL_X, TextMark1WL_Y), XY(TextAnyPointWL_X, TextAnyPointWL_Y), r)
                 Out(r, TextCCDAnyPointAxis_X, TextCCDAnyPointAxis_Y)
             End Sub)
    End Sub
    'JustCAD 贴附: BtRootPaste 用 Tno/Old 的结果, Button38 用 T/M 的结果
    Private Sub Paste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRootPaste.Click, Button38.Click
        Calc(Sub()
                 Dim m = Marks(), r As New MathResultHc
                 ' Both buttons send identical inputs. Only the sender decides which calculation
                 ' variant runs, and both write to the same output boxes.
                 If sender Is BtRootPaste Then
                     HC_CCD_System5Fuction.GetPasteAxisCoord_JustCAD_TnoOld(m(0), m(1), PasteWL(), Repair(), TP(), Mode(), r)
                 Else
                     HC_CCD_System5Fuction.GetPasteAxisCoord_JustCAD_T_M(m(0), m(1), PasteWL(), Repair(), TP(), Mode(), r)
                 End If
                 ShowPaste(r, TextAxisMoveX, TextAxisMoveY, TextAxisMoveA, TextBigSmall_Bili, TextBigSmall_mm, tbJustCADBackSeeX, tbJustCADBackSeeY)
             End Sub)
    End Sub
    '回拍坐标: BtRootBackSee 用 Tno, Button39 用 T
    Private Sub BackSee_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRootBackSee.Click, Button39.Click
        Calc(Sub()
                 Dim m = Marks(), r As Coord_XY = Nothing
                 ' The back-see correction comes from its own set of boxes, separate from the
                 ' paste repair read by Repair(). Both are passed to the call.
                 Dim bs As New RepairCoord(N(TPasteBackSeeRepair_WL_CoordX), N(TPasteBackSeeRepair_WL_CoordY), N(TPasteBackSeeRepair_WL_CoordA_Deg))
                 If sender Is BtRootBackSee Then
                     ' The two variants write to different box pairs, so results from both buttons
                     ' can be seen side by side.
                     HC_CCD_System5Fuction.GetPastePointBackSeeCoord_TnoOld(m(0), m(1), PasteWL(), Repair(), bs, r)
                     Out(r, TextBackSeeAxisCoordX, TextBackSeeAxisCoordY)
                 Else
                     HC_CCD_System5Fuction.GetPastePointBackSeeCoord_T_M(m(0), m(1), PasteWL(), Repair(), bs, r)
                     Out(r, CCDBackSeeX, CCDBackSeeY)
                 End If
             End Sub)
    End Sub
    'PtoP 不用Mark: Button31 用 Tno/Old, Button42 用 T/M; 回拍为FPC中心
    Private Sub PtoP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button31.Click, Button42.Click
        Calc(Sub()
                 Dim go As New AxisPastePointToGo, bs, p, pDir As Coord_XY
                 Dim rp As New RepairCoord(N(TPasteRepair_Tno_CoordX), N(TPasteRepair_Tno_CoordY), N(TPasteRepair_Tno_Angle_Deg))
                 Dim tpIn As New CCDResultTP(N(tbTP_TrigPoint_CCD_Old_X), N(tbTP_TrigPoint_CCD_Old_Y), N(tbTP_TrigPoint_CCD_Old_A_Reg), N(Tb_CurrentAxisC_AngleDeg))
                 If sender Is Button31 Then
                     HC_CCD_System5Fuction.GetPasteAxisCoord_PtoP_WithoutMark_TnoOld(PtP(), rp, tpIn, go, bs, p, pDir)
                 Else
                     HC_CCD_System5Fuction.GetPasteAxisCoord_PtoP_WithoutMark_TM(PtP(), rp, tpIn, go, bs, p, pDir)
                 End If
                 ' The move target, back-see point and repaired paste points are written together.
                 ' Both buttons share these outputs, so the latest click wins.
                 tbAxisMoveX.Text = go.CoordABS_X
                 tbAxisMoveY.Text = go.CoordABS_Y
                 tbAxisMoveA_Deg.Text = go.CoordABS_Deg
                 Out(bs, tbPtP_BackSeeX, tbPtP_BackSeeY)
                 Out(p, PastePointY0_M_X, PastePointY0_M_Y)
                 Out(pDir, PastePointY0Dir_M_X, PastePointY0Dir_M_Y)
             End Sub)
    End Sub
    'PtoP 带Mark: 拍到的贴附点经两Mark换回图纸再贴; Button40 用 Tno/Old, Button41 用 T/M
    Private Sub PtoPMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button40.Click, Button41.Click
        Calc(Sub()
                 Dim m = Marks(), r As New MathResultHc
                 If sender Is Button40 Then
                     HC_CCD_System5Fuction.GetPasteAxisCoord_PtoP_WithMark_TnoOld(m(0), m(1), PasteWL(), Repair(), TP(), PtP(), Mode(), r)
                 Else
                     HC_CCD_System5Fuction.GetPasteAxisCoord_PtoP_WithMark_T_M(m(0), m(1), PasteWL(), Repair(), TP(), PtP(), Mode(), r)
                 End If
                 ' The back-see result goes to the same tbPtP_BackSee boxes that PtoP_Click fills.
                 ShowPaste(r, TextAxisMoveX_PtoP, TextAxisMoveY_PtoP, TextAxisMoveA_PtoP, TextBigSmall_Bili_PtoP, TextBigSmall_mm_PtoP, tbPtP_BackSeeX, tbPtP_BackSeeY)
             End Sub)
    End Sub
    Private Sub btTwoMarkLong_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btTwoMarkLong.Click
        Calc(Sub()
                 Dim m = Marks()
                 Dim bili, cad, lm As Double
                 ' The function's return value fills the mm box, and bili fills the ratio box. The
                 ' cad and lm outputs are computed but not displayed.
                 TextBigSmall_mm.Text = HC_CCD_System5Fuction.GetTwoMarkLongEorr_AbsMM_Tno(m(0), m(1), bili, cad, lm)
                 TextBigSmall_Bili.Text = bili
             End Sub)
    End Sub
    Private Sub bt_Deg2Reg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_Deg2Reg.Click
        ' Degrees go in and the converted value is shown. Only the conversion in the object is
        ' used, so the result depends on the current instance.
        Calc(Sub() tb_Deg2Reg_Reg.Text = HC_CCD_System5Fuction.ChangAngleDegToReg(N(tb_Deg2Reg_Deg)))
    End Sub
    Private Sub bt__Reg2Deg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt__Reg2Deg.Click
        Calc(Sub() tb_Reg2Deg_Deg.Text = HC_CCD_System5Fuction.ChangAngleRegToDeg(N(tb_Reg2Deg_Reg)))
    End Sub

    '标定: 下相机 Old->M, 上相机 Tno->T, 各两组点后求解
    Private Sub Button32_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button32.Click
        ' Each point pair is stored on the current object. The solve in btGetAngle_Click is a
        ' separate call on the field, so recreating the object in between sends the pairs and the
        ' solve to different instances.
        Calc(Sub() HC_CCD_System5Fuction.DownCCD_1SetPram1(XY(tbDownOldX1, tbDownOldY1), XY(tbDownAxisX1, tbDownAxisY1)))
    End Sub
    Private Sub Button33_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button33.Click
        Calc(Sub() HC_CCD_System5Fuction.DownCCD_2SetPram2(XY(tbDownOldX2, tbDownOldY2), XY(tbDownAxisX2, tbDownAxisY2)))
    End Sub
    Private Sub Button34_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button34.Click
        Calc(Sub() HC_CCD_System5Fuction.UpCCD_1SetPram1(XY(tbUpTnoX1, tbUpTnoY1), XY(tbUpAxisX1, tbUpAxisY1)))
    End Sub
    Private Sub Button35_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button35.Click
        Calc(Sub() HC_CCD_System5Fuction.UpCCD_2SetPram2(XY(tbUpTnoX2, tbUpTnoY2), XY(tbUpAxisX2, tbUpAxisY2)))
    End Sub
    Private Sub btGetAngle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btGetAngleM.Click, btGetAngleT.Click
        ' The array has five slots, 0 to 4, filled in the order sin, cos, k, error, angle. This
        ' matches the order of the text boxes in tb. This handler is not wrapped in Calc.
        Dim v(4) As Double
        Dim tb() As TextBox = If(sender Is btGetAngleM, {tbSinM, tbCosM, tbKvalueM, tbEorrM, tbAngleM}, {tbSinT, tbCosT, tbKvalueT, tbEorrT, tbAngleT})
        If sender Is btGetAngleM Then
            HC_CCD_System5Fuction.DownCCD_3Root(v(0), v(1), v(2), v(3), v(4))
        Else
            HC_CCD_System5Fuction.UpCCD_3Root(v(0), v(1), v(2), v(3), v(4))
        End If
        ' The results are written by position, so the two arrays must keep the same order.
        For i = 0 To 4
            tb(i).Text = v(i)
        Next
    End Sub
    Private Sub Button36_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button36.Click
        Calc(Sub()
                 ' All six points are parsed before any are stored, so a bad box leaves the stored
                 ' points unchanged. The class-level Set and Get methods are called on the type,
                 ' not on the instance field.
                 Dim p = {XY(tb_X1, tb_Y1), XY(tb_X2, tb_Y2), XY(tb_X3, tb_Y3), XY(tb_X4, tb_Y4), XY(tb_X5, tb_Y5), XY(tb_X6, tb_Y6)}
                 For i = 0 To 5
                     Coord_T_Coord.HC_MachineSystemTwoCCD.SetCenterOfCirclePoint(i, p(i))
                 Next
                 Out(Coord_T_Coord.HC_MachineSystemTwoCCD.GetCenterOfCircle_6Point(), tbCircleCenter_X, tbCircleCenter_Y)
             End Sub)
    End Sub
    Private Sub Button37_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button37.Click
        ' The known point in T, the current axis position and the M point are combined into an A/B
        ' pair. The result is shown in tbMT_A and tbMT_B.
        Calc(Sub() Out(HC_CCD_System5Fuction.GetM_T_ChangAB(XY(tbXYm_X, tbXYm_Y), XY(tb_CurrentAxis_X, tb_CurrentAxis_Y), XY(tb_KnowPoit_InT_X, tb_KnowPoit_InT_Y)), tbMT_A, tbMT_B))
    End Sub

End Class
