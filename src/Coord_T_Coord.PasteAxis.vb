' Turns two measured fiducial marks and a CAD paste point into machine-axis targets for pasting
' and for the back-see camera shot. Each public entry point takes the two CCDResultMark readings
' and converts the marks into the M frame. The "T_M" variants use ChangCoord_M_T alone; the "Tno"
' variants chain ChangCoord_Tno_T with ChangCoord_M_T. The scale ratio between the measured and
' CAD mark distances shrinks the X/Y repair offset when IsRepairCoordUseBili_flag_inside is set.
' The corrected paste point then goes through GetPastePointY0_M_FromT or FromTno,
' GetPasteAxisCoord and GetPastePointBackSeeCoord, and results go to ByRef outputs or the
' MathResultHc fields.
Imports System.Math
Partial Public Module Coord_T_Coord
    Partial Public Class HC_MachineSystemTwoCCD
        '==========================================================================================

        '打包- 获取前所用的函数  简化版==输入两Mark数据  ,  一个PastePointWL_In锅所需的贴合点位置- 返回所需的 轴坐标数值 (JustCAD),
        '输入Mark点结果：       CCDResultMark
        '输入料PCB_In: PastePointWL_In, 
        '输入修正坐标数据： RepairCoord_In 
        '所获得坐标精细返回-> GetPasteAxisCoordMustInsideAndNoBigSmall 
        '输出所求轴坐标实际数据： Out_MathResult    返回 MathResultHc 索取需要数据
        '========================================================================================================================
        Public Sub GetPastePointBackSeeCoord_T_M(ByVal Mark1CCDPram_T As CCDResultMark,
                                                 ByVal Mark2CCDPram_T As CCDResultMark,
                                                 ByVal PastePointWL_In As PastePointWL,
                                                 ByVal RepairCoord_In As RepairCoord,
                                                 ByVal RepairGoBackSeeCoord_In As RepairCoord,
                                                 ByRef CCDBackSeeAxisCoord As Coord_XY,
                                                 Optional ByRef OutBigSmall_Value_Bili As Double = 0,
                                                 Optional ByRef OutBigSmall_Value_mm As Double = 0)

            ' Computes only the back-see axis coordinate for one paste point; the repair and
            ' back-see repair are summed first, so the back-see shot includes both corrections.
            Dim Mark1CoordM, Mark2CoordM As New Coord_XY
            ' Each mark's axis position and camera reading are mapped into the M frame through
            ' ChangCoord_M_T, giving the measured mark positions used for the distance below.
            ChangCoordT_to_M_Y0(ChangCoord_M_T, New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY), New Coord_XY(Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y), 0, Mark1CoordM)
            ChangCoordT_to_M_Y0(ChangCoord_M_T, New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY), New Coord_XY(Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y), 0, Mark2CoordM)
            Dim CurrentMark1, CurrentMark2 As Coord_XY
            CurrentMark1 = Mark1CoordM
            CurrentMark2 = Mark2CoordM
            Dim PCB_Mark1, PCB_Mark2 As Coord_XY
            PCB_Mark1 = New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y)
            PCB_Mark2 = New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y)
            '算胀缩比例(单位：1) 
            Dim CurrentMarkLong, PCBMarkLong As Double
            ' Straight-line distance between the two measured marks in the M frame.
            CurrentMarkLong = Math.Sqrt(Math.Pow(CurrentMark1.X - CurrentMark2.X, 2) + Math.Pow(CurrentMark1.Y - CurrentMark2.Y, 2))
            ' Same distance taken from the CAD mark coordinates, used as the divisor of the scale
            ' ratio.
            PCBMarkLong = Math.Sqrt(Math.Pow(PCB_Mark1.X - PCB_Mark2.X, 2) + Math.Pow(PCB_Mark1.Y - PCB_Mark2.Y, 2))
            ' A zero CAD distance would make the ratio a division by zero, so the method stops
            ' with an exception; a zero measured distance is not caught here and yields a ratio of
            ' 0.
            If PCBMarkLong = 0 Then Throw New ApplicationException("两Mark点的距离为0， 这样的值不可以作为除数， 因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！") '如果胀缩比例值出现0 的话， 那么全部坐标值都偏到坐标原点了， 2 Mark 点成为同点－－－属于非常不合理的情况－－－－在此提示用户  !
            Dim BigSmallToPCB_Bili As Double

            ' Example: measured 100.02 against CAD 100.00 gives 1.0002; above 1 means the part
            ' measured larger than CAD.
            BigSmallToPCB_Bili = CurrentMarkLong / PCBMarkLong

            '修正值缩小胀缩比例试凑用状况… 复位
            Dim RepairCoordAddGoBackSee_Fixed As RepairCoord

            ' Repair and back-see repair are added component by component, angle included, into a
            ' new RepairCoord so neither input is changed here.
            RepairCoordAddGoBackSee_Fixed = New RepairCoord(RepairCoord_In.X + RepairGoBackSeeCoord_In.X, RepairCoord_In.Y + RepairGoBackSeeCoord_In.Y, RepairCoord_In.A_Deg + RepairGoBackSeeCoord_In.A_Deg)

            ' Only X and Y are divided by the ratio; the angle is never scaled. The non-zero test
            ' keeps a ratio of 0 from being used as a divisor. Example: X 0.5 with ratio 1.0002
            ' becomes about 0.49990.
            If BigSmallToPCB_Bili <> 0 And IsRepairCoordUseBili_flag_inside = True Then
                RepairCoordAddGoBackSee_Fixed.X = RepairCoordAddGoBackSee_Fixed.X / BigSmallToPCB_Bili
                RepairCoordAddGoBackSee_Fixed.Y = RepairCoordAddGoBackSee_Fixed.Y / BigSmallToPCB_Bili
            End If
            '修正数值 + 单片实际所需量<-复数创建块 -> 新的单片实际所需量'做成 修正后锅所需的坐标- 基于单位:1
            Dim PastePointAfterRepairWL As RepairCoord

            ' The corrected paste point in CAD terms is the CAD paste point plus the (possibly
            ' scaled) combined repair.
            PastePointAfterRepairWL = New RepairCoord(PastePointWL_In.WL_X + RepairCoordAddGoBackSee_Fixed.X,
                                                      PastePointWL_In.WL_Y + RepairCoordAddGoBackSee_Fixed.Y,
                                                      PastePointWL_In.WL_A + RepairCoordAddGoBackSee_Fixed.A_Deg)

            Dim PasteX_WL, PasteY_WL, PasteA_WL_Rad As Double
            With PastePointAfterRepairWL
                PasteX_WL = .X
                PasteY_WL = .Y
                ' Degrees to radians for the next call; 90 degrees gives about 1.5708.
                PasteA_WL_Rad = .A_Deg * PI / 180
            End With
            '轴跟轴点重合所需CCD标定后的坐标
            Dim PastePointY0_M As New Coord_XY, PastePointY0Dir_M As New Coord_XY
            Dim BigSmall_Bili, BigSmall_mm, BigSmall_Long As Double
            ' Hands both marks' axis positions, camera readings and CAD positions, plus the
            ' corrected paste point and angle, to get the paste point in the M frame, a direction
            ' point, and the scale values.
            GetPastePointY0_M_FromT(New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY),
                                    Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y,
                                    New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY),
                                    Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y,
                                    New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y),
                                    New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y),
                                    New Coord_XY(PasteX_WL, PasteY_WL),
                                    PasteA_WL_Rad, PastePointY0_M, PastePointY0Dir_M,
                                    BigSmall_Bili, BigSmall_mm, BigSmall_Long)
            ' These optional ByRef outputs only reach callers that pass variables for them.
            OutBigSmall_Value_Bili = BigSmall_Bili
            OutBigSmall_Value_mm = BigSmall_mm
            Dim BackSeeCoord_M As New Coord_XY
            ' The back-see axis coordinate is derived from the paste point in the M frame alone.
            GetPastePointBackSeeCoord(PastePointY0_M, BackSeeCoord_M)
            CCDBackSeeAxisCoord = BackSeeCoord_M
        End Sub
        ''' <summary>
        ''' Same steps as GetPastePointBackSeeCoord_T_M, but mark positions and the paste point go
        ''' through the Tno conversions.
        ''' </summary>
        Public Sub GetPastePointBackSeeCoord_TnoOld(ByVal Mark1CCDPram_Tno As CCDResultMark,
                                                 ByVal Mark2CCDPram_Tno As CCDResultMark,
                                                 ByVal PastePointWL_In As PastePointWL,
                                                 ByVal RepairCoord_In As RepairCoord,
                                                 ByVal RepairGoBackSeeCoord_In As RepairCoord,
                                                 ByRef CCDBackSeeAxisCoord As Coord_XY,
                                                 Optional ByRef OutBigSmall_Value_Bili As Double = 0,
                                                 Optional ByRef OutBigSmall_Value_mm As Double = 0)

            Dim Mark1CoordM, Mark2CoordM As New Coord_XY
            ' Mapping goes through two transforms, ChangCoord_Tno_T then ChangCoord_M_T, instead
            ' of ChangCoord_M_T alone.
            ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y), 0, Mark1CoordM)
            ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y), 0, Mark2CoordM)
            Dim CurrentMark1, CurrentMark2 As Coord_XY
            CurrentMark1 = Mark1CoordM
            CurrentMark2 = Mark2CoordM
            Dim PCB_Mark1, PCB_Mark2 As Coord_XY
            PCB_Mark1 = New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y)
            PCB_Mark2 = New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y)
            '算胀缩比例(单位：1) 
            Dim CurrentMarkLong, PCBMarkLong As Double
            CurrentMarkLong = Math.Sqrt(Math.Pow(CurrentMark1.X - CurrentMark2.X, 2) + Math.Pow(CurrentMark1.Y - CurrentMark2.Y, 2))
            PCBMarkLong = Math.Sqrt(Math.Pow(PCB_Mark1.X - PCB_Mark2.X, 2) + Math.Pow(PCB_Mark1.Y - PCB_Mark2.Y, 2))
            ' Same zero-distance guard as the T_M variant; the ratio computed here scales only the
            ' repair.
            If PCBMarkLong = 0 Then Throw New ApplicationException("两Mark点的距离为0， 这样的值不可以作为除数， 因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！") '如果胀缩比例值出现0 的话， 那么全部坐标值都偏到坐标原点了， 2 Mark 点成为同点－－－属于非常不合理的情况－－－－在此提示用户  !
            Dim BigSmallToPCB_Bili As Double

            BigSmallToPCB_Bili = CurrentMarkLong / PCBMarkLong

            '修正值缩小胀缩比例试凑用状况… 复位
            Dim RepairCoordAddGoBackSee_Fixed As RepairCoord

            RepairCoordAddGoBackSee_Fixed = New RepairCoord(RepairCoord_In.X + RepairGoBackSeeCoord_In.X, RepairCoord_In.Y + RepairGoBackSeeCoord_In.Y, RepairCoord_In.A_Deg + RepairGoBackSeeCoord_In.A_Deg)

            ' As above, only X and Y of the combined repair are divided, and only when the ratio
            ' is non-zero and the class flag is set.
            If BigSmallToPCB_Bili <> 0 And IsRepairCoordUseBili_flag_inside = True Then
                RepairCoordAddGoBackSee_Fixed.X = RepairCoordAddGoBackSee_Fixed.X / BigSmallToPCB_Bili
                RepairCoordAddGoBackSee_Fixed.Y = RepairCoordAddGoBackSee_Fixed.Y / BigSmallToPCB_Bili
            End If
            '修正数值 + 单片实际所需量<-复数创建块 -> 新的单片实际所需量'做成 修正后锅所需的坐标- 基于单位:1
            Dim PastePointAfterRepairWL As RepairCoord

            PastePointAfterRepairWL = New RepairCoord(PastePointWL_In.WL_X + RepairCoordAddGoBackSee_Fixed.X,
                                                      PastePointWL_In.WL_Y + RepairCoordAddGoBackSee_Fixed.Y,
                                                      PastePointWL_In.WL_A + RepairCoordAddGoBackSee_Fixed.A_Deg)

            Dim PasteX_WL, PasteY_WL, PasteA_WL_Rad As Double
            With PastePointAfterRepairWL
                PasteX_WL = .X
                PasteY_WL = .Y
                PasteA_WL_Rad = .A_Deg * PI / 180
            End With
            '轴跟轴点重合所需CCD标定后的坐标
            Dim PastePointY0_M As New Coord_XY, PastePointY0Dir_M As New Coord_XY
            Dim BigSmall_Bili, BigSmall_mm, BigSmall_Long As Double
            ' Uses the Tno version of the paste-point conversion so the result matches the Tno
            ' mark mapping above.
            GetPastePointY0_M_FromTno(New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY),
                                    Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y,
                                    New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY),
                                    Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y,
                                    New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y),
                                    New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y),
                                    New Coord_XY(PasteX_WL, PasteY_WL),
                                    PasteA_WL_Rad, PastePointY0_M, PastePointY0Dir_M,
                                    BigSmall_Bili, BigSmall_mm, BigSmall_Long)
            OutBigSmall_Value_Bili = BigSmall_Bili
            OutBigSmall_Value_mm = BigSmall_mm
            Dim BackSeeCoord_M As New Coord_XY
            ' The result depends only on PastePointY0_M; the direction point is not used for the
            ' back-see coordinate.
            GetPastePointBackSeeCoord(PastePointY0_M, BackSeeCoord_M)
            CCDBackSeeAxisCoord = BackSeeCoord_M
        End Sub
        '==========%%%%%M==========By TNO
        Public Sub GetTP_Position_OldM(ByVal TP_TrigPoint_CCD_Old_X As Double,
                                       ByVal TP_TrigPoint_CCD_Old_Y As Double,
                                       ByVal TP_TrigPoint_CCD_Old_A_Reg As Double,
                                       ByRef OutTP_TrigPoint_M_Coord As Coord_XY,
                                       ByRef OutTP_TrigPointDir_M_Coord As Coord_XY)
            ' Converts a TP trigger point and angle from an old-camera reading into an M-frame
            ' point plus a direction point, through ChangCoord_Old_M; the angle value is passed on
            ' unchanged.
            Dim TP_TrigPoint_CCD_Old_Coord As New Coord_XY(TP_TrigPoint_CCD_Old_X, TP_TrigPoint_CCD_Old_Y)
            Dim TP_TrigPoint_CCD_Old_A As Double = TP_TrigPoint_CCD_Old_A_Reg
            'M=========================
            ChangCoord_Old_M.GetPointAngleNG_To_PointPointOK_WithK_WithoutAB(TP_TrigPoint_CCD_Old_Coord, TP_TrigPoint_CCD_Old_A, OutTP_TrigPoint_M_Coord, OutTP_TrigPointDir_M_Coord)
            'M=========================
        End Sub
        ''' <summary>
        ''' Reads CCD_UpTrigMachinePositino_X_inside and UpSuctionTrigPositinoCenterInM_inside from
        ''' the class, so both must be set before the call. It combines them with the TP and
        ''' paste-point pairs into an axis position and angle.
        ''' </summary>
        Public Sub GetPasteAxisCoord(ByVal TP_TrigPoint_M_Coord As Coord_XY,
                           ByVal TP_TrigPointDir_M_Coord As Coord_XY,
                           ByVal PastePointY0_M_Coord As Coord_XY,
                           ByVal PastePointY0Dir_M_Coord As Coord_XY,
                           ByRef OutMachineAxisToGoPosition As Coord_XY,
                           ByRef OutMachineAxisToGoAngle_Deg As Double)
            'M=========================
            Dim TrigPoint_M As Coord_XY = TP_TrigPoint_M_Coord,
      TrigPointDir_M As Coord_XY = TP_TrigPointDir_M_Coord,
      UpTrigMachinePositino_X As Double = CCD_UpTrigMachinePositino_X_inside,
      UpSuctionTrigPositinoCenterInM As Coord_XY = UpSuctionTrigPositinoCenterInM_inside,
      PastePointY0_M As Coord_XY = PastePointY0_M_Coord,
      PastePointY0Dir_M As Coord_XY = PastePointY0Dir_M_Coord,
      MachineAxisToGoAngle_Deg As Double

            Dim MachineAxisToGoPosition As New Coord_XY
            ' GetMachineAxisXYA_Out does the geometry; the method only gathers its inputs and
            ' copies its two outputs back.
            GetMachineAxisXYA_Out(TrigPoint_M,
                                 TrigPointDir_M,
                                 UpTrigMachinePositino_X,
                                 UpSuctionTrigPositinoCenterInM,
                                 PastePointY0_M,
                                 PastePointY0Dir_M,
                                 MachineAxisToGoPosition, MachineAxisToGoAngle_Deg)
            ' The outputs are written only after the call returns, so the ByRef targets stay
            ' unchanged if it throws.
            OutMachineAxisToGoPosition = MachineAxisToGoPosition
            OutMachineAxisToGoAngle_Deg = MachineAxisToGoAngle_Deg
            'M=========================
        End Sub
        Public Sub GetPasteAxisCoord_JustCAD_TnoOld(ByVal Mark1CCDPram_Tno As CCDResultMark,
                                                    ByVal Mark2CCDPram_Tno As CCDResultMark,
                                                    ByVal PastePointWL_In As PastePointWL,
                                                    ByVal RepairCoord_In_WL As RepairCoord,
                                                    ByVal CCDResultTP_Old_In As CCDResultTP,
                                                    ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                                                    ByRef MathResultHc As MathResultHc)

            ' Public wrapper for the old-camera Tno path; all work happens in the private method.
            GetPasteAxisCoord_JustCAD_JustInside_TnoOld(Mark1CCDPram_Tno, Mark2CCDPram_Tno, PastePointWL_In, RepairCoord_In_WL, CCDResultTP_Old_In, BackSeeModle, MathResultHc)

        End Sub
        Public Sub GetPasteAxisCoord_JustCAD_T_M(ByVal Mark1CCDPram_T As CCDResultMark,
                                                    ByVal Mark2CCDPram_T As CCDResultMark,
                                                    ByVal PastePointWL_In As PastePointWL,
                                                    ByVal RepairCoord_In_WL As RepairCoord,
                                                    ByVal CCDResultTP_M_In As CCDResultTP,
                                                    ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                                                    ByRef Out_MathResult As MathResultHc)

            ' Public wrapper for the T_M path; the TP reading is taken as already in the M frame.
            GetPasteAxisCoord_JustCAD_JustInside_T_M(Mark1CCDPram_T, Mark2CCDPram_T, PastePointWL_In, RepairCoord_In_WL, CCDResultTP_M_In, BackSeeModle, Out_MathResult)

        End Sub
        '==========%%%%%Inside==========By TNO
        Private Sub GetPasteAxisCoord_JustCAD_JustInside_TnoOld(ByVal Mark1CCDPram_Tno As CCDResultMark,
                                    ByVal Mark2CCDPram_Tno As CCDResultMark,
                                    ByVal PastePointWL_In As PastePointWL,
                                    ByVal RepairCoord_In_WL As RepairCoord,
                                    ByVal CCDResultTP_Old_In As CCDResultTP,
                                    ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                                    ByRef MathResultHc As MathResultHc)

            ' Computes the scale ratio only to shrink the repair offset, then passes everything to
            ' the MustInside method. That method recomputes the mark geometry itself, and no
            ' back-see repair is added on this path.
            Dim Mark1CoordM, Mark2CoordM As New Coord_XY
            ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y), 0, Mark1CoordM)
            ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y), 0, Mark2CoordM)
            Dim CurrentMark1, CurrentMark2 As Coord_XY
            CurrentMark1 = Mark1CoordM
            CurrentMark2 = Mark2CoordM
            Dim PCB_Mark1, PCB_Mark2 As Coord_XY
            PCB_Mark1 = New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y)
            PCB_Mark2 = New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y)
            '算胀缩比例(单位：1) 
            Dim CurrentMarkLong, PCBMarkLong As Double
            CurrentMarkLong = Math.Sqrt(Math.Pow(CurrentMark1.X - CurrentMark2.X, 2) + Math.Pow(CurrentMark1.Y - CurrentMark2.Y, 2))
            PCBMarkLong = Math.Sqrt(Math.Pow(PCB_Mark1.X - PCB_Mark2.X, 2) + Math.Pow(PCB_Mark1.Y - PCB_Mark2.Y, 2))
            If PCBMarkLong = 0 Then Throw New ApplicationException("两Mark点的距离为0， 这样的值不可以作为除数， 因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！") '如果胀缩比例值出现0 的话， 那么全部坐标值都偏到坐标原点了， 2 Mark 点成为同点－－－属于非常不合理的情况－－－－在此提示用户  !
            Dim BigSmallToPCB_Bili As Double

            BigSmallToPCB_Bili = CurrentMarkLong / PCBMarkLong
            '修正值缩小胀缩比例试凑用状况… 复位
            Dim RepairCoord_Fixed As RepairCoord

            ' A new RepairCoord is built so the scaling below does not write into the caller's
            ' repair object.
            RepairCoord_Fixed = New RepairCoord(RepairCoord_In_WL.X, RepairCoord_In_WL.Y, RepairCoord_In_WL.A_Deg)

            ' With the flag off, or a ratio of 0, the repair goes on unscaled.
            If BigSmallToPCB_Bili <> 0 And IsRepairCoordUseBili_flag_inside = True Then
                RepairCoord_Fixed.X = RepairCoord_Fixed.X / BigSmallToPCB_Bili
                RepairCoord_Fixed.Y = RepairCoord_Fixed.Y / BigSmallToPCB_Bili
            End If

            ' Receives the already-scaled repair; the CAD paste point and mark data are passed
            ' through untouched.
            GetPasteAxisCoordMustInsideAndNoBigSmall_TnoOld(Mark1CCDPram_Tno, Mark2CCDPram_Tno, PastePointWL_In, RepairCoord_Fixed, CCDResultTP_Old_In, BackSeeModle, MathResultHc)

        End Sub
        Private Sub GetPasteAxisCoord_JustCAD_JustInside_T_M(ByVal Mark1CCDPram_T As CCDResultMark,
                            ByVal Mark2CCDPram_T As CCDResultMark,
                            ByVal PastePointWL_In As PastePointWL,
                            ByVal RepairCoord_In_WL As RepairCoord,
                            ByVal CCDResultTP_M_In As CCDResultTP,
                            ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                            ByRef Out_MathResult As MathResultHc)
            ' T_M counterpart: marks map through ChangCoord_M_T alone, and the rest matches the
            ' Tno version.
            Dim Mark1CoordM, Mark2CoordM As New Coord_XY
            ChangCoordT_to_M_Y0(ChangCoord_M_T, New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY), New Coord_XY(Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y), 0, Mark1CoordM)
            ChangCoordT_to_M_Y0(ChangCoord_M_T, New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY), New Coord_XY(Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y), 0, Mark2CoordM)
            Dim CurrentMark1, CurrentMark2 As Coord_XY
            CurrentMark1 = Mark1CoordM
            CurrentMark2 = Mark2CoordM
            Dim PCB_Mark1, PCB_Mark2 As Coord_XY
            PCB_Mark1 = New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y)
            PCB_Mark2 = New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y)
            '算胀缩比例(单位：1) 
            Dim CurrentMarkLong, PCBMarkLong As Double
            CurrentMarkLong = Math.Sqrt(Math.Pow(CurrentMark1.X - CurrentMark2.X, 2) + Math.Pow(CurrentMark1.Y - CurrentMark2.Y, 2))
            PCBMarkLong = Math.Sqrt(Math.Pow(PCB_Mark1.X - PCB_Mark2.X, 2) + Math.Pow(PCB_Mark1.Y - PCB_Mark2.Y, 2))
            If PCBMarkLong = 0 Then Throw New ApplicationException("两Mark点的距离为0， 这样的值不可以作为除数， 因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！") '如果胀缩比例值出现0 的话， 那么全部坐标值都偏到坐标原点了， 2 Mark 点成为同点－－－属于非常不合理的情况－－－－在此提示用户  !
            Dim BigSmallToPCB_Bili As Double

            ' Example: measured 49.99 against CAD 50.00 gives 0.9998, so dividing enlarges the
            ' repair slightly.
            BigSmallToPCB_Bili = CurrentMarkLong / PCBMarkLong
            '修正值缩小胀缩比例试凑用状况… 复位
            Dim RepairCoord_Fixed As RepairCoord

            RepairCoord_Fixed = New RepairCoord(RepairCoord_In_WL.X, RepairCoord_In_WL.Y, RepairCoord_In_WL.A_Deg)

            If BigSmallToPCB_Bili <> 0 And IsRepairCoordUseBili_flag_inside = True Then
                RepairCoord_Fixed.X = RepairCoord_Fixed.X / BigSmallToPCB_Bili
                RepairCoord_Fixed.Y = RepairCoord_Fixed.Y / BigSmallToPCB_Bili
            End If

            ' Hands the scaled repair and TP reading to the T_M MustInside method that fills
            ' Out_MathResult.
            GetPasteAxisCoordMustInsideAndNoBigSmall_T_M(Mark1CCDPram_T, Mark2CCDPram_T, PastePointWL_In, RepairCoord_Fixed, CCDResultTP_M_In, BackSeeModle, Out_MathResult)
        End Sub

        ''' <summary>
        ''' Fills Out_MathResult step by step: scale values and paste point in the M frame, the TP
        ''' trigger point from the old camera, the axis target and angle, and then the back-see
        ''' coordinate for the requested mode only.
        ''' </summary>
        Private Sub GetPasteAxisCoordMustInsideAndNoBigSmall_TnoOld(ByVal Mark1CCDPram_Tno As CCDResultMark,
                                    ByVal Mark2CCDPram_Tno As CCDResultMark,
                                    ByVal PastePointWL_In As PastePointWL,
                                    ByVal RepairCoord_In As RepairCoord,
                                    ByVal CCDResultTP_Old_In As CCDResultTP,
                                    ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                                    ByRef Out_MathResult As MathResultHc)
            ' Corrected paste point is the CAD paste point plus the repair, which has already been
            ' scaled by the caller. No back-see term is included here.

            Dim PastePointAfterRepairWL As New RepairCoord(PastePointWL_In.WL_X + RepairCoord_In.X, PastePointWL_In.WL_Y + RepairCoord_In.Y, PastePointWL_In.WL_A + RepairCoord_In.A_Deg)
            Dim PasteX_WL, PasteY_WL, PasteA_WL_Rad As Double
            With PastePointAfterRepairWL
                PasteX_WL = .X
                PasteY_WL = .Y
                ' Degrees to radians; 45 degrees becomes about 0.7854.
                PasteA_WL_Rad = .A_Deg * PI / 180
            End With
            '----------------------------
            Dim PastePointY0_M As New Coord_XY, PastePointY0Dir_M As New Coord_XY
            Dim OutBigSmall_Value_Bili, OutBigSmall_Value_mm, OutBigSmall_Value_Long As Double

            ' Mark and paste-point conversion runs here again, not taken from the caller, so its
            ' scale outputs come from the same geometry as PastePointY0_M.
            GetPastePointY0_M_FromTno(New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY),
                                    Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y,
                                    New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY),
                                    Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y,
                                    New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y),
                                    New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y),
                                    New Coord_XY(PasteX_WL, PasteY_WL),
                                    PasteA_WL_Rad, PastePointY0_M, PastePointY0Dir_M,
                                    OutBigSmall_Value_Bili, OutBigSmall_Value_mm, OutBigSmall_Value_Long)
            ' Ratio and mm difference are rounded to eight decimals via a string round trip;
            ' 1.000123456789 is stored as 1.00012346.
            Out_MathResult.OutBigSmall_TwoMarkCheLiangChuCAD_BiLi = CDbl(OutBigSmall_Value_Bili.ToString("0.00000000"))
            Out_MathResult.OutBigSmall_TwoMarkCheLiangJianCAD_mm = CDbl(OutBigSmall_Value_mm.ToString("0.00000000"))
            ' The distance value is stored without rounding.
            Out_MathResult.OutBigSmall_TwoMarkCheLiangLong_mm = OutBigSmall_Value_Long
            Out_MathResult.PastePointAfterRepairY0_M = PastePointY0_M
            Out_MathResult.PastePointAfterRepairY0Dir_M = PastePointY0Dir_M
            '----------------------------
            Dim TP_TrigPoint_M_Coord As New Coord_XY, TP_TrigPointDir_M_Coord As New Coord_XY
            'M=========================
            'SubGetTP_Position
            GetTP_Position_OldM(CCDResultTP_Old_In.CCD_X, CCDResultTP_Old_In.CCD_Y, CCDResultTP_Old_In.CCD_A_Reg,
                             TP_TrigPoint_M_Coord, TP_TrigPointDir_M_Coord)
            'M=========================
            '----------------------------
            'SubGetMachine
            Dim MachineAxisToGo As New Coord_XY, MachineAxisToGoAngle_Deg As Double
            ' Fresh Coord_XY copies are passed, so GetPasteAxisCoord works on separate instances
            ' from the local TP results.
            GetPasteAxisCoord(New Coord_XY(TP_TrigPoint_M_Coord.X, TP_TrigPoint_M_Coord.Y), New Coord_XY(TP_TrigPointDir_M_Coord.X, TP_TrigPointDir_M_Coord.Y),
                                 PastePointY0_M, PastePointY0Dir_M,
                                 MachineAxisToGo, MachineAxisToGoAngle_Deg)
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_X = MachineAxisToGo.X
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Y = MachineAxisToGo.Y
            ' The stored angle is the current C-axis angle plus the computed change; current 10
            ' and change −2.5 give 7.5 degrees.
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Deg = CCDResultTP_Old_In.CurrentAxisC_AngleDeg + MachineAxisToGoAngle_Deg
            '----------------------------
            Select Case BackSeeModle
                ' Only the selected mode's back-see coordinate is computed; BackSeeAxisCoord is
                ' written directly.
                Case HC_MachineSystemBackSeeMod.BackSee_HeadCentorWithRepair
                    ' Head-centre position in the M frame, taken for the X the paste axis is about
                    ' to move to.
                    Dim BackSeeCoordHeadCentroPosition_M As Coord_XY = GetHeadCenterCoord_M_InStop(Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_X)
                    ' The Y passed on is head-centre Y minus the target axis Y; head Y 50 and axis
                    ' Y 120 give −70.
                    GetPastePointBackSeeCoord(New Coord_XY(BackSeeCoordHeadCentroPosition_M.X, BackSeeCoordHeadCentroPosition_M.Y - Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Y), Out_MathResult.BackSeeAxisCoord)
                Case HC_MachineSystemBackSeeMod.BackSee_FpcCentorWithRepair
                    ' FPC-centre mode uses the corrected paste point in the M frame directly.
                    GetPastePointBackSeeCoord(PastePointY0_M, Out_MathResult.BackSeeAxisCoord)
                ' No back-see: BackSeeAxisCoord keeps whatever value it had before the call.
                Case HC_MachineSystemBackSeeMod.NoBackSee

                Case Else
                    ' An unknown mode only shows a message box; the method returns normally, with
                    ' BackSeeAxisCoord unchanged.
                    MessageBox.Show("未知回拍类型!")
            End Select
        End Sub
        ''' <summary>
        ''' T_M version: the TP reading counts as already in the M frame, and both back-see
        ''' candidates are always computed before one is chosen.
        ''' </summary>
        Private Sub GetPasteAxisCoordMustInsideAndNoBigSmall_T_M(ByVal Mark1CCDPram_T As CCDResultMark,
                                    ByVal Mark2CCDPram_T As CCDResultMark,
                                    ByVal PastePointWL_In As PastePointWL,
                                    ByVal RepairCoord_In As RepairCoord,
                                    ByVal CCDResultTP_M_In As CCDResultTP,
                                    ByVal BackSeeModle As HC_MachineSystemBackSeeMod,
                                    ByRef Out_MathResult As MathResultHc)
            ' Corrected paste point is the CAD point plus the repair, already scaled by the
            ' caller; the angle repair is added unscaled.
            Dim PastePointAfterRepairWL As New RepairCoord(PastePointWL_In.WL_X + RepairCoord_In.X, PastePointWL_In.WL_Y + RepairCoord_In.Y, PastePointWL_In.WL_A + RepairCoord_In.A_Deg)
            Dim PasteX_WL, PasteY_WL, PasteA_WL_Rad As Double
            With PastePointAfterRepairWL
                PasteX_WL = .X
                PasteY_WL = .Y
                PasteA_WL_Rad = .A_Deg * PI / 180
            End With
            '----------------------------
            Dim PastePointY0_M As New Coord_XY, PastePointY0Dir_M As New Coord_XY
            Dim OutBigSmall_Value_Bili, OutBigSmall_Value_mm, OutBigSmall_Value_Long As Double

            GetPastePointY0_M_FromT(New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY),
                                    Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y,
                                    New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY),
                                    Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y,
                                    New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y),
                                    New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y),
                                    New Coord_XY(PasteX_WL, PasteY_WL),
                                    PasteA_WL_Rad, PastePointY0_M, PastePointY0Dir_M,
                                    OutBigSmall_Value_Bili, OutBigSmall_Value_mm, OutBigSmall_Value_Long)
            Out_MathResult.OutBigSmall_TwoMarkCheLiangChuCAD_BiLi = CDbl(OutBigSmall_Value_Bili.ToString("0.00000000"))
            Out_MathResult.OutBigSmall_TwoMarkCheLiangJianCAD_mm = CDbl(OutBigSmall_Value_mm.ToString("0.00000000"))
            Out_MathResult.OutBigSmall_TwoMarkCheLiangLong_mm = OutBigSmall_Value_Long
            Out_MathResult.PastePointAfterRepairY0_M = PastePointY0_M
            Out_MathResult.PastePointAfterRepairY0Dir_M = PastePointY0Dir_M
            '----------------------------
            Dim TP_TrigPoint_M_Coord As New Coord_XY(CCDResultTP_M_In.CCD_X, CCDResultTP_M_In.CCD_Y)
            'M=========================
            'SubGetTP_Position
            Dim TP_TrigPointDir_M_Coord As New Coord_XY
            ' The TP point is used as is, and a direction point is built from it and the TP angle;
            ' no old-camera conversion is applied, unlike the Tno path.
            PointAngle_ToPointPoint(TP_TrigPoint_M_Coord, CCDResultTP_M_In.CCD_A_Reg, TP_TrigPointDir_M_Coord)
            'M=========================
            '----------------------------
            'SubGetMachine
            Dim MachineAxisToGo As New Coord_XY, MachineAxisToGoAngle_Deg As Double
            ' Same axis calculation as the Tno path, using class-level trigger and suction
            ' positions through GetPasteAxisCoord.
            GetPasteAxisCoord(New Coord_XY(TP_TrigPoint_M_Coord.X, TP_TrigPoint_M_Coord.Y), New Coord_XY(TP_TrigPointDir_M_Coord.X, TP_TrigPointDir_M_Coord.Y),
                                 PastePointY0_M, PastePointY0Dir_M,
                                 MachineAxisToGo, MachineAxisToGoAngle_Deg)
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_X = MachineAxisToGo.X
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Y = MachineAxisToGo.Y
            ' Current C-axis angle plus the computed change, as in the Tno path.
            Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Deg = CCDResultTP_M_In.CurrentAxisC_AngleDeg + MachineAxisToGoAngle_Deg
            '----------------------------
            Dim BackSeeCoordHeadCentroPosition_M As Coord_XY = GetHeadCenterCoord_M_InStop(Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_X)
            ' The head-centre candidate is stored in its own field whatever the mode, so callers
            ' can read both candidates afterwards.
            GetPastePointBackSeeCoord(New Coord_XY(BackSeeCoordHeadCentroPosition_M.X, BackSeeCoordHeadCentroPosition_M.Y - Out_MathResult.CCDPasteAxisCoordToGo.CoordABS_Y), Out_MathResult.BackSee_HeadCentorWithRepairAxisCoord)
            '==========
            GetPastePointBackSeeCoord(PastePointY0_M, Out_MathResult.BackSee_FpcCentorWithRepairAxisCoord)
            '==========
            Select Case BackSeeModle
                ' The chosen candidate is copied into BackSeeAxisCoord; both candidate fields stay
                ' filled in every mode.
                Case HC_MachineSystemBackSeeMod.BackSee_HeadCentorWithRepair
                    ' A new Coord_XY is made, so later changes to BackSeeAxisCoord do not alter
                    ' the candidate field.
                    Out_MathResult.BackSeeAxisCoord = New Coord_XY(Out_MathResult.BackSee_HeadCentorWithRepairAxisCoord.X, Out_MathResult.BackSee_HeadCentorWithRepairAxisCoord.Y)
                Case HC_MachineSystemBackSeeMod.BackSee_FpcCentorWithRepair
                    Out_MathResult.BackSeeAxisCoord = New Coord_XY(Out_MathResult.BackSee_FpcCentorWithRepairAxisCoord.X, Out_MathResult.BackSee_FpcCentorWithRepairAxisCoord.Y)
                ' No back-see: BackSeeAxisCoord is left as it was, though the two candidate fields
                ' were still filled above.
                Case HC_MachineSystemBackSeeMod.NoBackSee

                Case Else
                    ' An unrecognised mode shows a message box and returns without throwing; the
                    ' candidates are still set.
                    MessageBox.Show("未知回拍类型!")
            End Select
        End Sub

    End Class

End Module
