' Turns camera measurements into absolute axis targets (X, Y, C) for a two-camera pasting head.
' Readings move between the Tno, T, M and WL coordinate frames, repair offsets and two-mark fits
' are applied to them, and a point can be brought to the head centre by solving for an X move and
' a C rotation together. The Tno variants only convert their inputs and then hand them to the
' matching T/M variants. Shared state is held in ChangCoord_Tno_T, ChangCoord_M_T,
' UpSuctionTrigPositinoCenterInM_inside and CCD_UpTrigMachinePositino_X_inside. The head-centre
' object must exist before any head-centre or trigger-point routine runs.
Partial Public Module Coord_T_Coord
    Partial Public Class HC_MachineSystemTwoCCD

        '拿取的点  在Tno坐标系中
        '求贴附点位 轴和角度绝对值
        '注意这个贴附点位已经是补偿过mark后的点位
        '希望的paste点位
        Public Sub GetPasteAxisCoord_PtoP_WithoutMark_TnoOld(
                   ByVal PtP_PastePointCCD_Result_Tno As PtP_PastePointCCD,
                   ByVal ccdPasteRepairCoord_Ppr_Deg As RepairCoord,
                   ByVal ccdTP_ResultCoord_Old_Reg As CCDResultTP,
                   ByRef Out_PointToGo_Deg As AxisPastePointToGo,
                   ByRef CCDBackSeeFpcCentorWithRepairAxisCoord As Coord_XY,
                   ByRef PastePointAfterRepairY0_M As Coord_XY,
                   ByRef PastePointAfterRepairY0Dir_M As Coord_XY,
                   Optional ByRef CCDBackSeeHeadCentorWithRepairAxisCoord As Coord_XY = Nothing)
            ' Reads the up-camera paste result as an XYA through GetCcdResultXYA_Reg and maps it
            ' from the Tno frame into the T frame, so the _TM variant below can do all further
            ' work.
            Dim PtP_PastePointCCD_Result_Tno_XYA As Coord_XYA = PtP_PastePointCCD_Result_Tno.GetCcdResultXYA_Reg
            Dim PtP_PastePointCCD_Result_M_XYA As New Coord_XYA
            GetCoordChang_UpCCD_TnoToT(PtP_PastePointCCD_Result_Tno_XYA, PtP_PastePointCCD_Result_M_XYA)

            Dim PtP_PastePointCCD_Result_M As New PtP_PastePointCCD
            ' Every other field of the Tno result is copied first, and only the three CCD position
            ' fields are replaced afterwards, so the axis positions recorded with the shot pass
            ' through unchanged.
            PtP_PastePointCCD_Result_M.CopyMyself(PtP_PastePointCCD_Result_Tno)
            PtP_PastePointCCD_Result_M.PastePointInCCD_X = PtP_PastePointCCD_Result_M_XYA.X
            PtP_PastePointCCD_Result_M.PastePointInCCD_Y = PtP_PastePointCCD_Result_M_XYA.Y
            PtP_PastePointCCD_Result_M.PastePointInCCD_Reg = PtP_PastePointCCD_Result_M_XYA.GetReg_FromCurrentDeg

            Dim ccdTP_ResultCoord_Old_XYA As Coord_XYA = ccdTP_ResultCoord_Old_Reg.GetCcdResultXYA_Reg
            Dim ccdTP_ResultCoord_M_XYA As New Coord_XYA
            ' The down-camera TP result is converted with GetCoordChang_DownCCD and goes through
            ' the same copy-then-overwrite steps, so its axis and C readings stay as recorded.
            GetCoordChang_DownCCD(ccdTP_ResultCoord_Old_XYA, ccdTP_ResultCoord_M_XYA)
            Dim ccdTP_ResultCoord_M As New CCDResultTP
            ccdTP_ResultCoord_M.CopyMyself(ccdTP_ResultCoord_Old_Reg)
            ccdTP_ResultCoord_M.CCD_X = ccdTP_ResultCoord_M_XYA.X
            ccdTP_ResultCoord_M.CCD_Y = ccdTP_ResultCoord_M_XYA.Y
            ccdTP_ResultCoord_M.CCD_A_Reg = ccdTP_ResultCoord_M_XYA.GetReg_FromCurrentDeg


            ' All ByRef outputs, including the optional head back-see coordinate, are handed
            ' straight through, so the _TM variant fills them.
            Call GetPasteAxisCoord_PtoP_WithoutMark_TM(PtP_PastePointCCD_Result_M _
                                                       , ccdPasteRepairCoord_Ppr_Deg _
                                                        , ccdTP_ResultCoord_M _
                                                        , Out_PointToGo_Deg _
                                                        , CCDBackSeeFpcCentorWithRepairAxisCoord _
                                                        , PastePointAfterRepairY0_M _
                                                        , PastePointAfterRepairY0Dir_M _
                                                        , CCDBackSeeHeadCentorWithRepairAxisCoord)
        End Sub

        '拿取的点  在M坐标系中
        '求贴附点位 轴和角度绝对值
        '注意这个贴附点位已经是补偿过mark后的点位
        '希望的paste点位
        Public Sub GetPasteAxisCoord_PtoP_WithoutMark_TM(
                     ByVal PtP_PastePointCCD_Result_T_Reg As PtP_PastePointCCD,
                     ByVal ccdPasteRepairCoord_Ppr_Deg As RepairCoord,
                     ByVal ccdTP_ResultCoord_M_Reg As CCDResultTP,
                     ByRef Out_PointToGo_Deg As AxisPastePointToGo,
                     ByRef CCDBackSeeFpcCentorWithRepairAxisCoord As Coord_XY,
                     ByRef PastePointAfterRepairY0_M As Coord_XY,
                     ByRef PastePointAfterRepairY0Dir_M As Coord_XY,
                     Optional ByRef CCDBackSeeHeadCentorWithRepairAxisCoord As Coord_XY = Nothing)
            ' Axis X/Y at the moment the paste point was photographed; it is combined with the
            ' repaired camera point in GetPastePointY0_M.
            Dim PtP_PastePointCCD_Result_AxisP0 As New Coord_XY(PtP_PastePointCCD_Result_T_Reg.CurrentAxisX, PtP_PastePointCCD_Result_T_Reg.CurrentAxisY)
            Dim PtP_PastePointCCD_Result_XYA As New Coord_XYA(PtP_PastePointCCD_Result_T_Reg.PastePointInCCD_X, PtP_PastePointCCD_Result_T_Reg.PastePointInCCD_Y, PtP_PastePointCCD_Result_T_Reg.PastePointInCCD_Reg)
            ' Local frame built from the sin and cos of the paste point's own angle A, a scale of
            ' 1 and the paste point's X, Y. The repair offset is given relative to the paste
            ' point, so it is mapped through this frame to land in camera coordinates. A is the
            ' stored angle and is used directly as the Math.Sin argument.
            Dim PtP_PastePointCCD_Result_TwoCoord As New HC_TwoCoord_NG_OK(Math.Sin(PtP_PastePointCCD_Result_XYA.A), Math.Cos(PtP_PastePointCCD_Result_XYA.A), 1, PtP_PastePointCCD_Result_XYA.X, PtP_PastePointCCD_Result_XYA.Y)

            '修正量  XYA
            Dim ccdPasteRepairCoord As New Coord_XYA
            Dim Repair_In_X_Y As Coord_XY = PtP_PastePointCCD_Result_TwoCoord.GetPoit_NGToOK_WithAB(New Coord_XY(ccdPasteRepairCoord_Ppr_Deg.X, ccdPasteRepairCoord_Ppr_Deg.Y))
            ccdPasteRepairCoord.X = Repair_In_X_Y.X
            ccdPasteRepairCoord.Y = Repair_In_X_Y.Y
            ' The stored paste angle is already in radians, while the repair angle comes in
            ' degrees and is converted before adding. For example, 0.5 rad plus 10° gives 0.5 +
            ' 0.1745 = 0.6745 rad.
            ccdPasteRepairCoord.A = PtP_PastePointCCD_Result_T_Reg.PastePointInCCD_Reg + ccdPasteRepairCoord_Ppr_Deg.A_Deg * Math.PI / 180

            '==================================CCD相机镜头中心坐标轴P0和角度轴P0  开始 当然此处是补偿后的位置==================================
            Dim ccdCenterAxisP0 As New Coord_XY
            Dim ccdDirPoint_180_AxisP0 As New Coord_XY
            ccdCenterAxisP0 = New Coord_XY(ccdPasteRepairCoord.X, ccdPasteRepairCoord.Y)
            ' Turns the repaired centre and its angle into a second point along that direction.
            ' The helpers that follow work on point pairs rather than on angles.
            PointAngle_ToPointPoint(ccdCenterAxisP0, ccdPasteRepairCoord.A, ccdDirPoint_180_AxisP0)
            '==================================CCD相机镜头中心坐标轴P0和角度轴P0  结束 当然此处是补偿后的位置==================================


            'Up相机拿取点的坐标轴P0和  补偿变化的公式 
            Dim PastePointY0_M As New Coord_XY
            Dim PastePointY0Dir_M As New Coord_XY
            ' Combines the shot's axis position with the repaired point pair to get the paste
            ' point and its direction point in the M frame referred to Y0. Both results are reused
            ' below and returned.
            GetPastePointY0_M(PtP_PastePointCCD_Result_AxisP0, ccdCenterAxisP0, ccdDirPoint_180_AxisP0, PastePointY0_M, PastePointY0Dir_M)

            '顶缓冲拿取点的背上补偿后的坐标轴P0坐标点
            '在RX上补偿【贴附时候的】坐标点
            Call GetPastePointBackSeeCoord(PastePointY0_M, CCDBackSeeFpcCentorWithRepairAxisCoord)
            ' Hands the repaired Y0 point pair to the caller, so the same values can later be
            ' mapped back with GetPasteTpRecordInTno.
            PastePointAfterRepairY0_M = PastePointY0_M
            PastePointAfterRepairY0Dir_M = PastePointY0Dir_M
            '如果    'M坐标系中的点变到贴附点位的坐标值
            Dim ccdTP_ResultCoord_M As New Coord_XY(ccdTP_ResultCoord_M_Reg.CCD_X, ccdTP_ResultCoord_M_Reg.CCD_Y)
            Dim ccdTP_ResultCoordDirPoint_180_M As New Coord_XY
            ' Gives the TP result the same point-pair form as the paste point, using its angle in
            ' CCD_A_Reg, so GetPasteAxisCoord can match one pair onto the other.
            PointAngle_ToPointPoint(ccdTP_ResultCoord_M, ccdTP_ResultCoord_M_Reg.CCD_A_Reg, ccdTP_ResultCoordDirPoint_180_M)
            Dim Axis_CCDPoint_P0 As New Coord_XY


            '运算得到了贴附坐标
            '求出来的可能会有一个角度不一样啦 因为拿取点不同 好吧 这个角度啊 实际应用中其实无所谓的
            '先求出轴坐标
            Dim C_Deg As Double
            ' Matches the TP pair onto the paste pair. This yields the axis X/Y to move to and a C
            ' angle relative to the TP shot.
            Call GetPasteAxisCoord(ccdTP_ResultCoord_M, ccdTP_ResultCoordDirPoint_180_M, PastePointY0_M, PastePointY0Dir_M, Axis_CCDPoint_P0, C_Deg)

            ' Head centre in M, moved along X to the computed target X.
            Dim UpSuctionTrigPositinoCenterInM_New As Coord_XY = GetHeadCenterCoord_M_InStop(Axis_CCDPoint_P0.X)


            ' The head back-see coordinate uses the head-centre X and the head-centre Y minus the
            ' target Y axis. The target Y enters as an offset and is not an absolute position
            ' here.
            Call GetPastePointBackSeeCoord(New Coord_XY(UpSuctionTrigPositinoCenterInM_New.X, UpSuctionTrigPositinoCenterInM_New.Y - Axis_CCDPoint_P0.Y), CCDBackSeeHeadCentorWithRepairAxisCoord)


            Out_PointToGo_Deg.CoordABS_X = Axis_CCDPoint_P0.X
            Out_PointToGo_Deg.CoordABS_Y = Axis_CCDPoint_P0.Y
            ' C_Deg is relative, so adding the C angle at which the TP result was shot gives the
            ' absolute C target in degrees.
            Out_PointToGo_Deg.CoordABS_Deg = C_Deg + ccdTP_ResultCoord_M_Reg.CurrentAxisC_AngleDeg
        End Sub

        ''' <summary>
        ''' Mark-based paste with Tno-frame inputs. Both marks and the paste point are converted to
        ''' M, a mapping is fitted between the marks' WL and M positions, and the paste point's WL
        ''' position is recovered through it. The job then goes to the CAD routine.
        ''' </summary>
        Public Sub GetPasteAxisCoord_PtoP_WithMark_TnoOld(
                ByVal Mark1CCDPram_Tno As CCDResultMark,
                ByVal Mark2CCDPram_Tno As CCDResultMark,
                 ByVal PastePointWL_In As PastePointWL,
                  ByVal RepairCoord_In_WL As RepairCoord,
                ByVal CCDResultTP_Old_In As CCDResultTP,
                ByVal PtP_PastePointCCD_Result_Tno As PtP_PastePointCCD,
                ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                ByRef Out_MathResult As MathResultHc)
            Dim KoneCoord_CCDNG As Coord_XY = ChangCoord_Tno_T.GetPoit_NGToOKWithK_WithoutAB(New Coord_XY(Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y))
            Dim MarkOne_AxisP0_Tno As Coord_XY = New Coord_XY(KoneCoord_CCDNG.X + Mark1CCDPram_Tno.CurrentAxisX, KoneCoord_CCDNG.Y - Mark1CCDPram_Tno.CurrentAxisY)

            Dim MarkOne_AxisP0_M As New Coord_XY
            ' Each of the two marks and the paste point goes through the same ChangCoordTno_M_Y0
            ' call. The call gets both frame conversions, the axis position at the shot, the
            ' camera reading and 0, and gives back the position in M.
            Call ChangCoordTno_M_Y0(ChangCoord_Tno_T _
                                     , ChangCoord_M_T _
                                     , New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY) _
                                     , New Coord_XY(Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y) _
                                     , 0 _
                                     , MarkOne_AxisP0_M)


            Dim KTwoCoord_CCDNG As Coord_XY = ChangCoord_Tno_T.GetPoit_NGToOKWithK_WithoutAB(New Coord_XY(Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y))
            Dim MarkTwo_AxisP0_Tno As Coord_XY = New Coord_XY(KTwoCoord_CCDNG.X + Mark2CCDPram_Tno.CurrentAxisX, KTwoCoord_CCDNG.Y - Mark2CCDPram_Tno.CurrentAxisY)

            Dim MarkTwo_AxisP0_M As New Coord_XY
            Call ChangCoordTno_M_Y0(ChangCoord_Tno_T _
                                     , ChangCoord_M_T _
                                     , New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY) _
                                     , New Coord_XY(Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y) _
                                     , 0 _
                                     , MarkTwo_AxisP0_M)

            Dim KPasteCoord_CCDNG As Coord_XY = ChangCoord_Tno_T.GetPoit_NGToOKWithK_WithoutAB(New Coord_XY(PtP_PastePointCCD_Result_Tno.PastePointInCCD_X, PtP_PastePointCCD_Result_Tno.PastePointInCCD_Y))
            Dim PtP_PastePointCCD_Result_AxisP0_Tno As Coord_XY = New Coord_XY(KPasteCoord_CCDNG.X + PtP_PastePointCCD_Result_Tno.CurrentAxisX, KPasteCoord_CCDNG.Y - PtP_PastePointCCD_Result_Tno.CurrentAxisY)

            Dim PtP_PastePointCCD_Result_AxisP0 As New Coord_XY
            Call ChangCoordTno_M_Y0(ChangCoord_Tno_T _
                                     , ChangCoord_M_T _
                                     , New Coord_XY(PtP_PastePointCCD_Result_Tno.CurrentAxisX, PtP_PastePointCCD_Result_Tno.CurrentAxisY) _
                                     , New Coord_XY(PtP_PastePointCCD_Result_Tno.PastePointInCCD_X, PtP_PastePointCCD_Result_Tno.PastePointInCCD_Y) _
                                     , 0 _
                                     , PtP_PastePointCCD_Result_AxisP0)
            Dim MarkCoordChang As New HC_TwoCoord_NG_OK
            ' Fits MarkCoordChang from the two pairs: mark 1's WL and M positions, then mark 2's.
            ' Two marks are what this fit takes, so their order must match on both sides.
            Call MarkCoordChang.Root_Of_FunctionWith_k(New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y) _
                                                          , MarkOne_AxisP0_M _
                                                          , New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y) _
                                                          , MarkTwo_AxisP0_M)
            ' Applies the fitted mapping in the reverse direction to the paste point's M position,
            ' which expresses the measured paste point in WL.
            Dim PastePointInWL As Coord_XY = MarkCoordChang.GetPoit_OKToNGWithK_WithAB(PtP_PastePointCCD_Result_AxisP0)


            ' Only X and Y come from the measurement; the WL angle is still the incoming WL_A.
            Call GetPasteAxisCoord_JustCAD_JustInside_TnoOld(Mark1CCDPram_Tno, Mark2CCDPram_Tno, New PastePointWL(PastePointInWL.X, PastePointInWL.Y, PastePointWL_In.WL_A), RepairCoord_In_WL, CCDResultTP_Old_In, BackSeeModle, Out_MathResult)
        End Sub


        '拿取的方式
        Public Sub GetPasteAxisCoord_PtoP_WithMark_T_M(
                    ByVal Mark1CCDPram_T As CCDResultMark,
                    ByVal Mark2CCDPram_T As CCDResultMark,
                    ByVal PastePointWL_In As PastePointWL,
                    ByVal RepairCoord_In_WL As RepairCoord,
                    ByVal CCDResultTP_M_In As CCDResultTP,
                    ByVal PtP_PastePointCCD_Result_T As PtP_PastePointCCD,
                     ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                     ByRef Out_MathResult As MathResultHc)
            '这是mark点的距离中心点距离
            Dim KoneCoord_CCDNG As New Coord_XY(Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y)
            Dim MarkOne_AxisP0_T As Coord_XY = New Coord_XY(KoneCoord_CCDNG.X + Mark1CCDPram_T.CurrentAxisX, KoneCoord_CCDNG.Y - Mark1CCDPram_T.CurrentAxisY)

            Dim MarkOne_AxisP0_M As New Coord_XY
            ' Same flow as the Tno variant, except the readings are already in T. Only
            ' ChangCoord_M_T is needed, through ChangCoordT_to_M_Y0, with no Tno-to-T step.
            Call ChangCoordT_to_M_Y0(ChangCoord_M_T _
                                     , New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY) _
                                     , New Coord_XY(Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y) _
                                     , 0 _
                                     , MarkOne_AxisP0_M)

            Dim KTwoCoord_CCDNG As New Coord_XY(Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y)
            Dim MarkTwo_AxisP0_T As Coord_XY = New Coord_XY(KTwoCoord_CCDNG.X + Mark2CCDPram_T.CurrentAxisX, KTwoCoord_CCDNG.Y - Mark2CCDPram_T.CurrentAxisY)

            Dim MarkTwo_AxisP0_M As New Coord_XY
            Call ChangCoordT_to_M_Y0(ChangCoord_M_T _
                                     , New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY) _
                                     , New Coord_XY(Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y) _
                                     , 0 _
                                     , MarkTwo_AxisP0_M)

            Dim KPasteCoord_CCDNG As New Coord_XY(PtP_PastePointCCD_Result_T.PastePointInCCD_X, PtP_PastePointCCD_Result_T.PastePointInCCD_Y)
            Dim PtP_PastePointCCD_Result_AxisP0_T As Coord_XY = New Coord_XY(KPasteCoord_CCDNG.X + PtP_PastePointCCD_Result_T.CurrentAxisX, KPasteCoord_CCDNG.Y - PtP_PastePointCCD_Result_T.CurrentAxisY)

            Dim PtP_PastePointCCD_Result_AxisP0 As New Coord_XY
            Call ChangCoordT_to_M_Y0(ChangCoord_M_T _
                                     , New Coord_XY(PtP_PastePointCCD_Result_T.CurrentAxisX, PtP_PastePointCCD_Result_T.CurrentAxisY) _
                                     , New Coord_XY(PtP_PastePointCCD_Result_T.PastePointInCCD_X, PtP_PastePointCCD_Result_T.PastePointInCCD_Y) _
                                     , 0 _
                                     , PtP_PastePointCCD_Result_AxisP0)
            Dim MarkCoordChang As New HC_TwoCoord_NG_OK
            ' Same fit as above: WL mark positions paired with their M positions, in mark 1, mark
            ' 2 order.
            Call MarkCoordChang.Root_Of_FunctionWith_k(New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y) _
                                                          , MarkOne_AxisP0_M _
                                                          , New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y) _
                                                          , MarkTwo_AxisP0_M)
            Dim PastePointInWL As Coord_XY = MarkCoordChang.GetPoit_OKToNGWithK_WithAB(PtP_PastePointCCD_Result_AxisP0)
            ' Hands off to the T/M CAD routine, with the recovered WL X/Y and the original WL
            ' angle.
            Call GetPasteAxisCoord_JustCAD_JustInside_T_M(Mark1CCDPram_T, Mark2CCDPram_T, New PastePointWL(PastePointInWL.X, PastePointInWL.Y, PastePointWL_In.WL_A), RepairCoord_In_WL, CCDResultTP_M_In, BackSeeModle, Out_MathResult)
        End Sub


        '显示所有的参数  
        Public Sub ShowForm_WithParam()
            ' Opens a parameter display that shows the live conversion values. The doubles become
            ' text by implicit conversion, which uses the current culture's format.
            Dim newform As New Form_Easy
            newform.TextB_OM_sin.Text = ChangCoord_Old_M.Get_SinAngle
            newform.TextB_OM_cos.Text = ChangCoord_Old_M.Get_CosAngle
            newform.TextB_OM_k.Text = ChangCoord_Old_M.Get_K

            newform.TextB_tnoT_sin.Text = ChangCoord_Tno_T.Get_SinAngle
            newform.TextB_tnoT_cos.Text = ChangCoord_Tno_T.Get_CosAngle
            newform.TextB_tnoT_k.Text = ChangCoord_Tno_T.Get_K

            newform.TextBCCDMachineX.Text = CCD_UpTrigMachinePositino_X_inside

            ' The camera trigger Y is shown as a constant 0 and not read from any field.
            newform.TextBCCDMachineY.Text = 0
            newform.TextBCCD2CenterInM_x.Text = UpSuctionTrigPositinoCenterInM_inside.X
            newform.TextBCCD2CenterInM_y.Text = UpSuctionTrigPositinoCenterInM_inside.Y

            newform.TextMT_AB_X.Text = ChangCoord_M_T.Get_A
            newform.TextMT_AB_Y.Text = ChangCoord_M_T.Get_B
            newform.tbLaserCenterM_A.Text = X0_LaserCenterInM_X_A
            newform.tbLaserCenterM_B.Text = X0_LaserCenterInM_Y_B
            ' The form receives this instance itself, so anything it changes through that
            ' reference affects the live conversion state.
            newform.HC_CCD_System5Fuction = Me
            ' Show is non-modal, so this method returns while the form stays open.
            newform.Show()
        End Sub
        '新增算法start  吸热台时候顶站那边用的是负角度
        Public Function ChangAngleDegToReg(ByVal AngleDeg As Double) As Double
            ' Multiplies by π/180. For example, 90 gives 1.5708 and -30 gives -0.5236; a negative
            ' input keeps its sign.
            Dim AngleReg As Double = (AngleDeg) * Math.PI / 180
            Return AngleReg
        End Function
        Public Function ChangAngleRegToDeg(ByVal AngleReg As Double) As Double
            ' Inverse of ChangAngleDegToReg. For example, 1.5708 gives 90.0002 because of the
            ' rounded input.
            Dim AngleDeg As Double = AngleReg * 180 / Math.PI
            Return AngleDeg
        End Function
        Public Sub UpdateTwoCcdCoordExchang(X0_HeadCenterInM_X__A_in As Double, X0_HeadCenterInM_Y__B_in As Double)
            ' Replaces the A/B parameters of the M-to-T conversion, which every later M/T mapping
            ' in this class uses.
            ChangCoord_M_T.SetNewParam(X0_HeadCenterInM_X__A_in, X0_HeadCenterInM_Y__B_in)
        End Sub


        '更新相对坐标位置
        Public Sub UpdateHeadCenterCoordInM(ByVal UpSuctionTrigPositinoCenterInM_New As Coord_XY)
            ' Guards against the head-centre object not being created yet. In that case a message
            ' is shown and nothing is updated.
            If UpSuctionTrigPositinoCenterInM_inside Is Nothing Then
                MessageBox.Show("请先调用New函数实例化后，再执行函数 ：UpdateHeadC_CoordInM ")
            Else
                ' Values are copied into the existing object rather than the reference being
                ' replaced, so every holder of that instance sees the new centre.
                UpSuctionTrigPositinoCenterInM_inside.X = UpSuctionTrigPositinoCenterInM_New.X
                UpSuctionTrigPositinoCenterInM_inside.Y = UpSuctionTrigPositinoCenterInM_New.Y
            End If

        End Sub
        '新增算法-2018.04.20-采用比例修正  true采用比例修正，修正量乘以M变到Tno的比例  false采用旋转加坐标点修正计算下TwoDXY
        Public Sub SetRepairCoordUseBili(ByVal IsUse_TrueOrFalse As Boolean)
            IsRepairCoordUseBili_flag_inside = IsUse_TrueOrFalse
        End Sub
        '算出此时的头位置在哪里
        Public Function GetHeadCenterCoord_M_InStop(ByVal CurrentAxisX As Double) As Coord_XY
            Dim UpSuctionTrigPositinoCenterInM_New As New Coord_XY
            ' Shifts the stored head-centre X by how far the axis is from the up-camera trigger X;
            ' Y is unchanged. For example, centre (100, 20), trigger X 300 and axis X 350 give
            ' (150, 20).
            UpSuctionTrigPositinoCenterInM_New.X = UpSuctionTrigPositinoCenterInM_inside.X - CCD_UpTrigMachinePositino_X_inside + CurrentAxisX
            UpSuctionTrigPositinoCenterInM_New.Y = UpSuctionTrigPositinoCenterInM_inside.Y
            Return UpSuctionTrigPositinoCenterInM_New
        End Function
        ''' <summary>
        ''' Converts a Y0-referred M point to the run-state T frame. The current Y axis is folded
        ''' into the point, and the current X axis is passed separately as the offset.
        ''' </summary>
        Private Sub GetY0M_To_T(ByVal PointY0_M As Coord_XY, ByVal CurrentAxisCoord As Coord_XY, ByRef PointInCCDT As Coord_XY)
            Dim KPaste As New Coord_XY
            KPaste.X = PointY0_M.X
            ' Adds the current Y axis so the point is no longer referred to Y0 before the
            ' conversion.
            KPaste.Y = PointY0_M.Y + CurrentAxisCoord.Y
            PointInCCDT = ChangCoord_M_T.GetPoit_StopToRun_OnlyAB(KPaste, New Coord_XY(CurrentAxisCoord.X, 0))

        End Sub
        'Y0M 转到Tno
        Public Sub GetPasteTpRecordInTno(ByVal PointY0_M As Coord_XY _
                                       , ByVal PointDirY0_M As Coord_XY _
                                       , ByVal CurrentAxisCoord As Coord_XY _
                                       , ByRef PointInCCDTno_Deg As Coord_XYA)

            '转到Run状态坐标系
            Dim PointInCCDT As New Coord_XY
            Dim PointDirInCCDT As New Coord_XY
            ' Converts the point and its direction point the same way, so the angle between them
            ' survives into the Tno frame.
            GetY0M_To_T(PointY0_M, CurrentAxisCoord, PointInCCDT)
            GetY0M_To_T(PointDirY0_M, CurrentAxisCoord, PointDirInCCDT)

            '转到tno坐标系
            Dim PointInCCDTno_Reserve As New Coord_XY '反转到坐标中心是XY  
            Dim PointDirInCCDTno_Reserve As New Coord_XY  '反转到坐标中心是XY  

            ' Maps both points T to Tno with scale and without the A/B offset; the pair is then
            ' turned back into a position plus an angle.
            PointInCCDTno_Reserve = ChangCoord_Tno_T.GetPoit_OKToNGWithK_WithoutAB(PointInCCDT)
            PointDirInCCDTno_Reserve = ChangCoord_Tno_T.GetPoit_OKToNGWithK_WithoutAB(PointDirInCCDT)

            '转角度
            Call PointPoint_ToPointAngle(PointInCCDTno_Reserve, PointDirInCCDTno_Reserve, PointInCCDTno_Deg)
        End Sub
        ''' <summary>
        ''' Takes a camera result shot at any trigger X and C, and re-expresses it as if shot at the
        ''' trigger origin. The result uses the stored head centre and the negated C angle.
        ''' </summary>
        Private Sub GetTrigPointResult_M_FromAnyPiont(ByVal PointCcdResult_M_Reg As Coord_XY _
                                                  , ByVal PointTrig_Coord_X As Double _
                                                  , ByVal PointTrig_Coord_AngleDegC As Double _
                                                  , ByRef PointInFlyTrigPointAndC0_CcdResult_M As Coord_XY)

            'TpCcdResult_T.CCD_X求出的是到吸热台中心的坐标位置  不是到触发点的坐标位置，
            '后面求需要加上触发点到吸热台中心的坐标 then 触发点到吸热台中心的坐标等于  PointTrig_Coord_X-CCD_UpTrigMachinePositino_X_inside
            Dim BiziWorkingPoit As New Coord_XY


            ' Removes the trigger offset from the reading. For example, CCD_X 120, trigger X 350
            ' and trigger origin 300 give 120 - 50 = 70.
            BiziWorkingPoit.X = PointCcdResult_M_Reg.X - (PointTrig_Coord_X - CCD_UpTrigMachinePositino_X_inside)
            BiziWorkingPoit.Y = PointCcdResult_M_Reg.Y

            Dim TrigPoint_In_CCDM As New Coord_XY
            Dim RotatePoit_InCCDM As New Coord_XY   '转轴在CCD坐标系中位置

            ' C arrives in degrees. It is converted to radians and passed negated, together with
            ' the head centre, to OneCoordChang_Inside.Get_After_Coord.
            Dim ccd_c_reg As Double = ChangAngleDegToReg(PointTrig_Coord_AngleDegC)

            '得到触发点在CCD坐标系中的坐标值
            PointInFlyTrigPointAndC0_CcdResult_M = OneCoordChang_Inside.Get_After_Coord(New Coord_XY(BiziWorkingPoit.X, BiziWorkingPoit.Y), -1 * ccd_c_reg, UpSuctionTrigPositinoCenterInM_inside)
        End Sub
        ''' <summary>
        ''' Solves for the X move and C rotation that bring the measured point onto the head centre.
        ''' Both angle roots are tried and the one with the smaller absolute rotation is used. On a
        ''' failing case it reports an error and returns the current X and C unchanged.
        ''' </summary>
        Public Sub GetGotoCenterCoord(ByVal TpCcdResult_M_TwoAngleIsDeg As CCDResultTP_WithAxisX _
                                          , ByRef Out_IsEorr As Boolean _
                                          , ByRef Out_EorrString As String _
                                          , ByRef Out_WhenCentrX_Abs As Double _
                                          , ByRef Out_WhenCentrC_Deg_Abs As Double)
            ' Head centre (XX1, YY1) at the current X axis, worked out the same way as
            ' GetHeadCenterCoord_M_InStop.
            Dim BiziWorkingPoit As New Coord_XY(UpSuctionTrigPositinoCenterInM_inside.X - CCD_UpTrigMachinePositino_X_inside + TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord, UpSuctionTrigPositinoCenterInM_inside.Y)
            Dim XX1 As Double = BiziWorkingPoit.X
            Dim YY1 As Double = BiziWorkingPoit.Y
            Dim MMM1 As Double = TpCcdResult_M_TwoAngleIsDeg.CCD_X
            Dim MMM2 As Double = TpCcdResult_M_TwoAngleIsDeg.CCD_Y
            ' Squared distance d² between the head centre and the measured point, with the squares
            ' expanded.
            Dim LongLine_A_Pow2 As Double = (XX1 ^ 2 + YY1 ^ 2 - 2 * XX1 * MMM1 + MMM1 ^ 2 - 2 * YY1 * MMM2 + MMM2 ^ 2)
            Dim Temp_AA_2A As Double = YY1 * (-YY1 + MMM2)
            Dim Temp_AA_B As Double = (XX1 - MMM1)
            Dim Temp_AA_C As Double = -XX1 * Temp_AA_B + Temp_AA_2A
            Dim Temp_Dou_B_K As Double = MMM2 - YY1
            Dim Temp_Dou_b_C As Double = YY1 * MMM1 - XX1 * MMM2
            ' With dx = XX1-MMM1 and ky = MMM2-YY1, this is about 1/(2a), where a = dx²+ky². The
            ' 0.00001 keeps the division finite when both points coincide.
            Dim LongLine_K As Double = 1 / (2 * (Temp_AA_B ^ 2 + Temp_Dou_B_K ^ 2) + 0.00001)
            '=======================================================多一个转动量 开始==============================
            Dim Temp_K_BB4AC As Double = (-2 * Temp_AA_C * Temp_AA_B - 2 * Temp_Dou_B_K * Temp_Dou_b_C)
            ' Discriminant b² - 4ac of that quadratic. Note that LongLine_A_Pow2 ^ 2 is d⁴.
            Dim Temp_K_BB4AC_kailiaofnag As Double = (2 * Temp_AA_C * Temp_AA_B + 2 * Temp_Dou_B_K * Temp_Dou_b_C) ^ 2 - 4 * (Temp_AA_B ^ 2 + Temp_Dou_B_K ^ 2) * (-LongLine_A_Pow2 ^ 2 + Temp_AA_C ^ 2 + Temp_Dou_b_C ^ 2)
            ' A negative discriminant means no X move lets the point reach the centre, so the
            ' current X and C are returned with the error flag set.
            If Temp_K_BB4AC_kailiaofnag < 0 Then
                Out_IsEorr = True
                Out_EorrString = "在当前位置计算到不够位置位置旋转到中心，原因开根号为负数！"
                Out_WhenCentrX_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord
                Out_WhenCentrC_Deg_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisC_AngleDeg
                Exit Sub
            End If
            ' Worked example: head centre (0, 0) and point (3, 4) give d² = 25, a = 25, b = 0 and
            ' c = -625. The discriminant is then 62500, whose root is 250, so the X moves are ±5.
            Dim LongLine_Temp_KXK As Double = Math.Sqrt(Temp_K_BB4AC_kailiaofnag)
            '=======================================================多一个转动量  结束==============================
            Dim ACosAngle1Deg As Double
            Dim IsErro_inside1 As Boolean = False
            ' First root. The cos and sin it gives must both lie in [-1, 1], otherwise the root
            ' has no real angle, the error flag is set and the second root is not tried.
            Dim XMoveHai As Double = LongLine_K * (Temp_K_BB4AC + LongLine_Temp_KXK)
            ' In the example the first root, 5, gives cos 0.6 and sin -0.8. The second root, -5,
            ' gives cos -0.6 and sin 0.8.
            Dim CosAngle1 As Double = -((XMoveHai * Temp_AA_B + Temp_AA_C) / LongLine_A_Pow2)
            Dim SinAngle1 As Double = -((XMoveHai * Temp_Dou_B_K + Temp_Dou_b_C) / LongLine_A_Pow2)
            If CosAngle1 < -1 Or CosAngle1 > 1 Or SinAngle1 < -1 Or SinAngle1 > 1 Then
                IsErro_inside1 = True
                Out_IsEorr = True
                Out_EorrString = "在当前位置计算到不够位置位置旋转到中心B，原因值域异常！"
                Out_WhenCentrX_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord
                Out_WhenCentrC_Deg_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisC_AngleDeg
            Else
                '弧度转化为角度
                ACosAngle1Deg = ChangAngleRegToDeg(GetAngleFrom_SinCos_Reg(SinAngle1, CosAngle1))

                Dim ACosAngle2Deg As Double
                Dim IsErro_inside2 As Boolean = False
                ' Second root of the same quadratic, taking the minus sign before the square root.
                Dim XMoveHai2 As Double = LongLine_K * (Temp_K_BB4AC - LongLine_Temp_KXK)
                Dim CosAngle2 As Double = -((XMoveHai2 * Temp_AA_B + Temp_AA_C) / LongLine_A_Pow2)
                Dim SinAngle2 As Double = -((XMoveHai2 * Temp_Dou_B_K + Temp_Dou_b_C) / LongLine_A_Pow2)
                If CosAngle2 < -1 Or CosAngle2 > 1 Or SinAngle2 < -1 Or SinAngle2 > 1 Then
                    IsErro_inside2 = True
                    Out_IsEorr = True
                    Out_EorrString = "在当前位置计算到不够位置位置旋转到中心C，原因值域异常！"
                    Out_WhenCentrX_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord
                    Out_WhenCentrC_Deg_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisC_AngleDeg
                Else
                    '弧度转化为角度
                    ACosAngle2Deg = ChangAngleRegToDeg(GetAngleFrom_SinCos_Reg(SinAngle2, CosAngle2))

                    ' Of the two valid rotations, the one with the smaller absolute angle wins.
                    ' Its angle is added to the current C, and its X move is subtracted from the
                    ' current X.
                    If Math.Abs(ACosAngle1Deg) < Math.Abs(ACosAngle2Deg) Then
                        Out_WhenCentrC_Deg_Abs = ACosAngle1Deg + TpCcdResult_M_TwoAngleIsDeg.CurrentAxisC_AngleDeg
                        Out_WhenCentrX_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord - XMoveHai  '旋转到中心后点位张空镜头变到平台的距离 从这点开始向下拍摄
                    Else
                        Out_WhenCentrC_Deg_Abs = ACosAngle2Deg + TpCcdResult_M_TwoAngleIsDeg.CurrentAxisC_AngleDeg
                        Out_WhenCentrX_Abs = TpCcdResult_M_TwoAngleIsDeg.CurrentAxisX_Coord - XMoveHai2
                    End If
                    ' Rounds both targets to four decimals through a string round trip. ToString
                    ' and CDbl both use the current culture, so the round trip matches.
                    Out_WhenCentrX_Abs = CDbl(Out_WhenCentrX_Abs.ToString("0.0000"))
                    Out_WhenCentrC_Deg_Abs = CDbl(Out_WhenCentrC_Deg_Abs.ToString("0.0000"))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Combines two camera points, possibly shot at different X/C positions, into one position
        ''' with a direction. Both points are first referred to the trigger origin. The output also
        ''' carries the distance between them, and its C baseline is reset to 0.
        ''' </summary>
        Public Sub GetCcdTwoPointToOnePointInTrig_Head(ByVal PointA_CCDResultTP_M_In As CCDResultTP_WithAxisX _
                                                       , ByVal PointB_CCDResultTP_M_In As CCDResultTP_WithAxisX _
                                                       , ByVal TrueIsBaseA_FalseIsBaseMidle As Boolean _
                                                       , ByRef Out_IsEorr As Boolean _
                                                       , ByRef Out_EorrString As String _
                                                       , ByRef OutPointInM_Deg As CCDResultTP_TwoToOne)


            Dim PointA_M As New Coord_XY
            ' Both points go through the same trigger-origin conversion, so they share one frame
            ' before they are compared.
            GetTrigPointResult_M_FromAnyPiont(New Coord_XY(PointA_CCDResultTP_M_In.CCD_X, PointA_CCDResultTP_M_In.CCD_Y), PointA_CCDResultTP_M_In.CurrentAxisX_Coord, PointA_CCDResultTP_M_In.CurrentAxisC_AngleDeg, PointA_M)
            Dim PointB_M As New Coord_XY
            GetTrigPointResult_M_FromAnyPiont(New Coord_XY(PointB_CCDResultTP_M_In.CCD_X, PointB_CCDResultTP_M_In.CCD_Y), PointB_CCDResultTP_M_In.CurrentAxisX_Coord, PointB_CCDResultTP_M_In.CurrentAxisC_AngleDeg, PointB_M)


            Dim MoveToCoord_inside As New Coord_XY(PointA_M.X, PointA_M.Y)
            Dim MoveToDirCoord As New Coord_XY(PointB_M.X, PointB_M.Y)
            ' Identical points give no direction, so the error flag is raised. The outputs below
            ' are still filled, with a distance of 0.
            If MoveToCoord_inside.X = MoveToDirCoord.X And MoveToCoord_inside.Y = MoveToDirCoord.Y Then
                Out_IsEorr = True
                Out_EorrString = "你输入的两个点为同一个点！无法计算"
            Else
                Out_IsEorr = False
            End If
            ' Straight-line distance between the two points. For example, A (0, 0) and B (3, 4)
            ' give 5.
            OutPointInM_Deg.TwoPointInHead_CheLiangLong = Math.Sqrt((MoveToCoord_inside.X - MoveToDirCoord.X) ^ 2 + (MoveToCoord_inside.Y - MoveToDirCoord.Y) ^ 2)

            ' With A as the base, the position is A and the angle points from A towards B.
            ' PointPoint_ToPointAngle returns degrees, which are converted to radians here.
            If TrueIsBaseA_FalseIsBaseMidle = True Then '以A点为基本点
                Dim MoveToDirA_Coord As New Coord_XYA
                Call PointPoint_ToPointAngle(MoveToCoord_inside, MoveToDirCoord, MoveToDirA_Coord)
                OutPointInM_Deg.CCD_X = MoveToDirA_Coord.X
                OutPointInM_Deg.CCD_Y = MoveToDirA_Coord.Y
                OutPointInM_Deg.CCD_A_Reg = ChangAngleDegToReg(MoveToDirA_Coord.A)
                OutPointInM_Deg.CurrentAxisC_AngleDeg = 0  '角度初始基准
            Else '以两点的中心坐标为基准点
                ' With the midpoint as the base, A (0, 0) and B (3, 4) give the position (1.5, 2).
                ' The angle still points towards B, so the direction is the same as in the A-based
                ' case.
                Dim PointC_Coord As New Coord_XY((MoveToCoord_inside.X + MoveToDirCoord.X) / 2, (MoveToCoord_inside.Y + MoveToDirCoord.Y) / 2)
                Dim MoveToDirA_Coord As New Coord_XYA
                Call PointPoint_ToPointAngle(PointC_Coord, MoveToDirCoord, MoveToDirA_Coord)
                OutPointInM_Deg.CCD_X = MoveToDirA_Coord.X
                OutPointInM_Deg.CCD_Y = MoveToDirA_Coord.Y
                OutPointInM_Deg.CCD_A_Reg = ChangAngleDegToReg(MoveToDirA_Coord.A)
                OutPointInM_Deg.CurrentAxisC_AngleDeg = 0  '角度初始基准
            End If
        End Sub

    End Class

End Module
