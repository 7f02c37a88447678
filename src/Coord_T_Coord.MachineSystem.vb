' Converts between camera, T, Tno and machine coordinates for a two-camera glue-dispensing
' machine, and derives cutter, trigger, feed-start and paste positions from taught points. The
' parameterised constructor or SetNewParam loads the coordinate changers and calibration offsets,
' and every conversion method then reads them. Paste-point methods send camera results through the
' Tno-to-T and T-to-machine changers to a table Y of zero, or of a given table Y. Then the
' module-level helpers turn them into paste and direction points. Back-see methods take a machine
' point back to Y0 and use the stored machine-to-T A/B values to get an axis position to move to.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Module Coord_T_Coord

 



	''' <summary>
	''' 双CCD涂胶机系统 转换了坐标系之后的。
	''' </summary>
	''' <remarks></remarks>
	Partial Public Class HC_MachineSystemTwoCCD

		''' <summary>
		''' Loaded with sine, cosine and K and two zero offsets in the constructor and SetNewParam;
		''' the methods shown here never read it after that.
		''' </summary>
		Public ChangCoord_Old_M As New HC_TwoCoord_NG_OK 'NG_OK坐标系 ：1、一个是相机坐标系--->机器坐标系。
		''' <summary>
		''' Rotation and scale from Tno to T, always loaded with zero offsets; every Tno-based
		''' paste-point conversion below passes it ahead of ChangCoord_M_T.
		''' </summary>
		Public ChangCoord_Tno_T As New HC_TwoCoord_NG_OK 'NG_OK坐标系 ：2、一个是   Tno坐标系   --- >   T    坐标系。
		''' <summary>
		''' Holds only the A/B pair, which is the head centre in machine coordinates; the conversion
		''' helpers use it, and GetPastePointBackSeeCoord reads it back through Get_A and Get_B.
		''' </summary>
		Public ChangCoord_M_T As New HC_TwoCoord_Stop_Run 'Stop_Run坐标系 ：1、一个是机器坐标系--->机器上的T坐标系。




		''' <summary>
		''' 是否 [修正坐标 按照比例计算]  	【默认】是
		''' </summary>
		''' <remarks></remarks>
		Public IsRepairCoordUseBili_flag_inside As Boolean = True

		''' <summary>
		''' Derived once in the parameterised constructor from the head centre, trigger X and
		''' suction centre; SetNewParam does not recompute it, so it keeps the constructor's value.
		''' </summary>
		Public HeadCenterIn_T As New Coord_XY '涂胶头的中心点，在T相对坐标系上。
		''' <summary>
		''' Set in place in the parameterised constructor as suction centre X minus trigger X, with
		''' the suction Y; the head centre A/B is not part of it.
		''' </summary>
		Public HeadCenter_X0_In_M As New Coord_XY '涂胶头的0中心点，在机器绝对坐标系上。
		Private OneCoordChang_Inside As New HC_OneCoordChang

		''' <summary>
		''' 四点一直线所需要存储的几个参数，所用的  转换方法
		''' </summary>
		''' <remarks></remarks>
		Public SomePointChangOnePointType As P4toOneAngleType = P4toOneAngleType.Unknow


		''' <summary>
		''' 获得：1、切刀的坐标  2、激光触发点的坐标 3料的长度
		''' </summary>
		''' <param name="Point_S1_InFeederIs0"></param>
		''' <param name="Point_S2_InFeederIs0"></param>
		''' <param name="Point_M1_InFeederIs0"></param>
		''' <param name="Point_M2_InFeederIs0"></param>
		''' <remarks></remarks>
		Private Sub GetLaserCvlCoord_Inside_Base13(ByVal Point_S1_InFeederIs0 As Coord_XY, ByVal Point_S2_InFeederIs0 As Coord_XY, ByVal Point_M1_InFeederIs0 As Coord_XY, ByVal Point_M2_InFeederIs0 As Coord_XY, ByVal Point_M3_InFeederIs0 As Coord_XY, ByVal Point_M4_InFeederIs0 As Coord_XY, ByVal Point_HandS2_InFeederIs0 As Coord_XY, ByVal HeadGerCvlAxisC_Angle_Deg As Double, ByVal TrueUseM1M3_FalseUseS1S2_ToMidle As Boolean, ByRef Out_GetCvl_Axis_X As Double, ByRef Out_BoLiaoStart_Y As Double, ByRef Out_BoLiao_Long As Double, ByRef Out_TrigM1_Axis_X As Double, ByRef Out_TrigM1_Axis_C As Double, ByRef Out_TrigM2_Axis_X As Double, ByRef Out_TrigM2_Axis_C As Double, ByRef Out_TrigM3_Axis_X As Double, ByRef Out_TrigM3_Axis_C As Double, ByRef Out_TrigM4_Axis_X As Double, ByRef Out_TrigM4_Axis_C As Double, ByRef Out_HandTable__FdStart As Double, ByRef Out_HandTableHeadGet_X As Double, ByRef Out_Is_TrigM_ResutlEorr As Boolean, ByRef Out_EorrString As String)

			'*************1、先取得   假如没有M1M2、S1S2 时候，将S1S2 换到 修正坐标上面来取得坐标---出去否则 机器是动不了的****************
			Dim UpTrigPointInM_New As Coord_XY
			' The reference point is the midpoint of M1 and M3 or of S1 and S2, e.g. M1 (10,20)
			' and M3 (30,40) give (20,30); only X and Y are averaged.
			If TrueUseM1M3_FalseUseS1S2_ToMidle = True Then
				UpTrigPointInM_New = New Coord_XY((Point_M1_InFeederIs0.X + Point_M3_InFeederIs0.X) / 2, (Point_M1_InFeederIs0.Y + Point_M3_InFeederIs0.Y) / 2)
			Else
				UpTrigPointInM_New = New Coord_XY((Point_S1_InFeederIs0.X + Point_S2_InFeederIs0.X) / 2, (Point_S1_InFeederIs0.Y + Point_S2_InFeederIs0.Y) / 2)
			End If


			'(1)、获得CCD上的切刀的坐标
			Dim UpCvlCoordInM As New Coord_XY
			' With midpoint X 20, suction-centre X 100 and trigger X 5, the cutter X is 20-100+5 =
			' -75; both calibration fields come from the constructor or SetNewParam.
			UpCvlCoordInM.X = UpTrigPointInM_New.X - UpSuctionTrigPositinoCenterInM_inside.X + CCD_UpTrigMachinePositino_X_inside '切刀的-X方向为 -Y方向，CCD上的 Y值越大，越靠近Hand边 离接料点越远。 暂定不加
			' Y is suction-centre Y minus midpoint Y, e.g. 50-30 = 20, so a larger camera Y gives
			' a smaller cutter Y; this value also shifts every trigger point below.
			UpCvlCoordInM.Y = UpSuctionTrigPositinoCenterInM_inside.Y - UpTrigPointInM_New.Y 'M1S1、M2S2方向相同 -Y方向为料的进料方向，而CCD上的Y值越大，离进料方向越远。暂定不加
			' Only the cutter X leaves the method; its Y is returned as the feed start instead.
			Out_GetCvl_Axis_X = UpCvlCoordInM.X '切刀的坐标只需要 X值。 Y值已拿到。

			'(2)Y值，为DB的Y-M1的Y = M2的Y -S2Y---【DB中是这么定义的】 那么，料的长度，X坐标 =  S2的X-S1的X = M2的X---M1的X
			Out_BoLiaoStart_Y = UpCvlCoordInM.Y

			' Because Out_BoLiaoStart_Y was just set to UpCvlCoordInM.Y, the last two terms cancel
			' and the length reduces to S2.Y minus S1.Y.
			Out_BoLiao_Long = Point_S2_InFeederIs0.Y - Point_S1_InFeederIs0.Y + UpCvlCoordInM.Y - Out_BoLiaoStart_Y


			'*************2、4个触发点的坐标********************
			Dim TrigM1_CCDupPoint_InM As New Coord_XY(Point_M1_InFeederIs0.X, Point_M1_InFeederIs0.Y + UpCvlCoordInM.Y)
			' Each trigger point keeps its taught X and has its Y shifted by the same cutter Y, so
			' all four points stay the same distance apart in Y.
			Dim TrigM2_CCDupPoint_InM As New Coord_XY(Point_M2_InFeederIs0.X, Point_M2_InFeederIs0.Y + UpCvlCoordInM.Y)
			Dim TrigM3_CCDupPoint_InM As New Coord_XY(Point_M3_InFeederIs0.X, Point_M3_InFeederIs0.Y + UpCvlCoordInM.Y)
			Dim TrigM4_CCDupPoint_InM As New Coord_XY(Point_M4_InFeederIs0.X, Point_M4_InFeederIs0.Y + UpCvlCoordInM.Y)


			' Each request packs the trigger point, the head cutting-axis angle and the cutter X
			' from step (1); GetGotoCenterCoord turns it into that point's X and C axis values.
			Dim UpXYCinM1 As New CCDResultTP_WithAxisX(TrigM1_CCDupPoint_InM.X, TrigM1_CCDupPoint_InM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
			GetGotoCenterCoord(UpXYCinM1, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM1_Axis_X, Out_TrigM1_Axis_C)

			Dim UpXYCinM2 As New CCDResultTP_WithAxisX(TrigM2_CCDupPoint_InM.X, TrigM2_CCDupPoint_InM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
			' All four calls share the same error flag and message outputs.
			GetGotoCenterCoord(UpXYCinM2, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM2_Axis_X, Out_TrigM2_Axis_C)

			Dim UpXYCinM3 As New CCDResultTP_WithAxisX(TrigM3_CCDupPoint_InM.X, TrigM3_CCDupPoint_InM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
			GetGotoCenterCoord(UpXYCinM3, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM3_Axis_X, Out_TrigM3_Axis_C)

			Dim UpXYCinM4 As New CCDResultTP_WithAxisX(TrigM4_CCDupPoint_InM.X, TrigM4_CCDupPoint_InM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
			GetGotoCenterCoord(UpXYCinM4, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM4_Axis_X, Out_TrigM4_Axis_C)

			'******************1、膜的宽度【Feeder下 为 前后方向】*****************
			Dim MoTop_S1S2OffsetCoord_InM As New Coord_XY(Point_S2_InFeederIs0.X - Point_S1_InFeederIs0.X, Point_S2_InFeederIs0.Y - Point_S1_InFeederIs0.Y)
			' A width under 120 in X between S1 and S2 only raises a warning box; nothing returns
			' early, so every output is still computed from the suspect points.
			If Math.Abs(MoTop_S1S2OffsetCoord_InM.X) < 120 Then
				Call FXPLC.MessageBoxHC.show("【严重警告】：" & vbCrLf & "1、可能《某种膜的S2》点坐标做错了 ？？【一定要确认】" & vbCrLf & "2、《某种膜的S2》点 是激光指在手动台的左下角 哦？" & vbCrLf & "3、还有一种情况是膜的宽度(在Feeder的前后方向上)小于45mm是也会报这个警？" & vbCrLf & vbCrLf & "【解决方法】：" & vbCrLf & "1、请重新确认《某种膜的S2》的激光位置为 手动台的左下角。", "", True)
			End If

			'******************2、手动台S2坐标到 膜1S1 的距离*****************
			Dim HandS2_To_S1_OffsettCoord_InM As New Coord_XY(Point_S2_InFeederIs0.X - Point_HandS2_InFeederIs0.X, Point_S2_InFeederIs0.Y - Point_HandS2_InFeederIs0.Y)

			' Same pattern in reverse: an X gap over 120 between the hand-table S2 and S2 only
			' warns and does not stop the calculation.
			If Math.Abs(HandS2_To_S1_OffsettCoord_InM.X) > 120 Then
				Call FXPLC.MessageBoxHC.show("【严重警告】：" & vbCrLf & "1、可能《手动台S2》点坐标做错了 ？？【一定要确认】" & vbCrLf & "2、《手动台S2》点 是激光指在手动台的左下角 哦？" & vbCrLf & vbCrLf & "【解决方法】：" & vbCrLf & "1、请重新确认《手动台S2》的激光位置为 手动台的左下角。", "", True)
			End If
			' Rounded to four decimals through a format-and-parse round trip, e.g. 12.345678
			' becomes 12.3457; the hand-table Y offset is added to the feed start.
			Out_HandTable__FdStart = CDbl((Out_BoLiaoStart_Y + HandS2_To_S1_OffsettCoord_InM.Y).ToString("0.0000"))
			' The hand-table X offset is subtracted from the cutter X, so a hand S2 left of S2
			' (positive offset) moves the pick-up X down by that amount.
			Out_HandTableHeadGet_X = CDbl((Out_GetCvl_Axis_X - HandS2_To_S1_OffsettCoord_InM.X).ToString("0.0000")) 'XYC小于0的时候 往+X方向走

		End Sub


		''' <summary>
		''' 得到料的隐性激光在机器中的坐标
		''' </summary>
		''' <param name="Point_S1"></param>
		''' <param name="EveryY_Coord"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function GetLaserPoint_InM_EveryY(ByVal Point_S1 As Coord_XY, ByVal EveryY_Coord As Double) As Coord_XY
			'-------*********DB中已经添加：《激光的机器坐标 "A" "B"******************
			Dim LaserPointInM As New Coord_XY(X0_LaserCenterInM_X_A + Point_S1.X, X0_LaserCenterInM_Y_B + EveryY_Coord - Point_S1.Y)
			' X is the laser A value plus the point's X, and Y is B plus the given table Y minus
			' the point's Y; e.g. A 200, B 50, point (10,30), table Y 0 gives (210,20).
			Return LaserPointInM
		End Function

		''' <summary>
		''' 只获得：1、切刀的坐标  2、触发点坐标 【激光坐标 + PLC给的坐标信号】，到激光坐标的偏移
		''' </summary>
		''' <param name="Point_S1"></param>
		''' <param name="Point_S2"></param>
		''' <remarks></remarks>
		Public Sub GetLaserCvlCoord_2Point_ABS(ByVal Point_S1 As Coord_XY, ByVal Point_S2 As Coord_XY, ByVal Point_M1 As Coord_XY, ByVal Point_M2 As Coord_XY, ByVal PoitTableHandS2 As Coord_XY, ByVal HeadGerCvlAxisC_Angle_Deg As Double, ByVal TrueUseM1M2_FalseUseS1S2_ToMidle As Boolean, ByRef Out_GetCvl_Axis_X As Double, ByRef Out_BoLiaoStart_Y As Double, ByRef Out_BoLiao_Long As Double, ByRef Out_TrigM1_Axis_X As Double, ByRef Out_TrigM1_Axis_C As Double, ByRef Out_TrigM2_Axis_X As Double, ByRef Out_TrigM2_Axis_C As Double, ByRef Out_HandTable__FdStart As Double, ByRef Out_HandTableHeadGet_X As Double, ByRef Out_Is_TrigM_ResutlEorr As Boolean, ByRef Out_EorrString As String)
			' Each taught point is placed in machine laser coordinates at table Y 0 before any
			' cutter or trigger maths, so all five share one reference.
			Dim Ps1LaserPoint_inM As Coord_XY = GetLaserPoint_InM_EveryY(Point_S1, 0)
			Dim PS2LaserPoint_inm As Coord_XY = GetLaserPoint_InM_EveryY(Point_S2, 0)
			Dim PM1LaserPoint_inm As Coord_XY = GetLaserPoint_InM_EveryY(Point_M1, 0)
			Dim PM2LaserPoint_inm As Coord_XY = GetLaserPoint_InM_EveryY(Point_M2, 0)
			Dim PStartHandS2LaserPoint_inM As Coord_XY = GetLaserPoint_InM_EveryY(PoitTableHandS2, 0)

			' Only M1 and M2 are passed, with the hand-table S2, and every output parameter is
			' forwarded ByRef, so the caller's variables receive GetLaserCvlCoord_Inside's results
			' directly.
			GetLaserCvlCoord_Inside(Ps1LaserPoint_inM, PS2LaserPoint_inm, PM1LaserPoint_inm, PM2LaserPoint_inm, PStartHandS2LaserPoint_inM, HeadGerCvlAxisC_Angle_Deg, TrueUseM1M2_FalseUseS1S2_ToMidle, Out_GetCvl_Axis_X, Out_BoLiaoStart_Y, Out_BoLiao_Long, Out_TrigM1_Axis_X, Out_TrigM1_Axis_C, Out_TrigM2_Axis_X, Out_TrigM2_Axis_C, Out_HandTable__FdStart, Out_HandTableHeadGet_X, Out_Is_TrigM_ResutlEorr, Out_EorrString)

		End Sub


		''' <summary>
		''' Leaves every changer and calibration field at its default state until SetNewParam is
		''' called.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Example: head centre (300,40), trigger X 5, suction centre (100,50) give a trigger head
		''' centre of (305,40), HeadCenterIn_T of (-305+100, -(40-50)) = (-205,10) and
		''' HeadCenter_X0_In_M of (95,50).
		''' </summary>
		Public Sub New(ByVal Old_M_SinAngle_in As Double, ByVal Old_M_CosAngle_in As Double, ByVal Old_M_K_in_Value As Double, ByVal Tno_T_SinAngle_in As Double, ByVal Tno_T_CosAngle_in As Double, ByVal Tno_T_K_in_Value As Double, ByVal CCD_UpTrigMachinePositino_X As Double, ByVal UpSuctionTrigPositinoCenterInM As Coord_XY, ByVal X0_HeadCenterInM_X__A_in As Double, ByVal X0_HeadCenterInM_Y__B_in As Double, ByVal X0_LaserCenterInM_X__A_in As Double, ByVal X0_LaserCenterInM_Y__B_in As Double)
			ChangCoord_Old_M.SetNewParam(Old_M_SinAngle_in, Old_M_CosAngle_in, Old_M_K_in_Value, 0, 0)
			ChangCoord_Tno_T.SetNewParam(Tno_T_SinAngle_in, Tno_T_CosAngle_in, Tno_T_K_in_Value, 0, 0)
			ChangCoord_M_T.SetNewParam(X0_HeadCenterInM_X__A_in, X0_HeadCenterInM_Y__B_in)
			CCD_UpTrigMachinePositino_X_inside = CCD_UpTrigMachinePositino_X
			UpSuctionTrigPositinoCenterInM_inside = UpSuctionTrigPositinoCenterInM
			' Laser offsets are handed to UpdateLaserValue rather than stored directly.
			UpdateLaserValue(X0_LaserCenterInM_X__A_in, X0_LaserCenterInM_Y__B_in)

			Dim HeadCenterInM As New Coord_XY(X0_HeadCenterInM_X__A_in, X0_HeadCenterInM_Y__B_in)
			Dim HeadCenterTrigInM As New Coord_XY
			HeadCenterTrigInM.X = CCD_UpTrigMachinePositino_X + HeadCenterInM.X
			HeadCenterTrigInM.Y = HeadCenterInM.Y
			Dim UpSuctionCenterInM As New Coord_XY(UpSuctionTrigPositinoCenterInM.X, UpSuctionTrigPositinoCenterInM.Y)
			Dim HeadCenterInT As New Coord_XY
			' The signs are flipped so that T measures from the head trigger position toward the
			' suction centre, in both X and Y.
			HeadCenterInT.X = -HeadCenterTrigInM.X + UpSuctionCenterInM.X
			HeadCenterInT.Y = -(HeadCenterTrigInM.Y - UpSuctionCenterInM.Y)
			' HeadCenterIn_T is replaced by the new object, while HeadCenter_X0_In_M below is
			' changed in place.
			HeadCenterIn_T = HeadCenterInT
			HeadCenter_X0_In_M.X = UpSuctionTrigPositinoCenterInM.X - CCD_UpTrigMachinePositino_X
			HeadCenter_X0_In_M.Y = UpSuctionTrigPositinoCenterInM.Y
		End Sub

		''' <summary>
		''' Reloads the same changers and calibration values as the parameterised constructor, but
		''' leaves HeadCenterIn_T and HeadCenter_X0_In_M as they were.
		''' </summary>
		Public Sub SetNewParam(ByVal Old_M_SinAngle_in As Double, ByVal Old_M_CosAngle_in As Double, ByVal Old_M_K_in_Value As Double, ByVal Tno_T_SinAngle_in As Double, ByVal Tno_T_CosAngle_in As Double, ByVal Tno_T_K_in_Value As Double, ByVal CCD_UpTrigMachinePositino_X As Double, ByVal UpSuctionTrigPositinoCenterInM As Coord_XY, ByVal M_T_A_in As Double, ByVal M_T_B_in As Double, ByVal X0_LaserCenterInM_X__A_in As Double, ByVal X0_LaserCenterInM_Y__B_in As Double)
			ChangCoord_Old_M.SetNewParam(Old_M_SinAngle_in, Old_M_CosAngle_in, Old_M_K_in_Value, 0, 0)
			ChangCoord_Tno_T.SetNewParam(Tno_T_SinAngle_in, Tno_T_CosAngle_in, Tno_T_K_in_Value, 0, 0)
			ChangCoord_M_T.SetNewParam(M_T_A_in, M_T_B_in)
			UpdateLaserValue(X0_LaserCenterInM_X__A_in, X0_LaserCenterInM_Y__B_in)
			CCD_UpTrigMachinePositino_X_inside = CCD_UpTrigMachinePositino_X
			UpSuctionTrigPositinoCenterInM_inside = UpSuctionTrigPositinoCenterInM
		End Sub

		''' <summary>
		''' Maps any point in mark (WL) coordinates to a machine axis position, from the known axis
		''' position and WL coordinate of mark M1, through the module's GetMarkAxisCoord.
		''' </summary>
		Public Sub GetCCDMarkAxisCoord(ByVal M1MachineAxisCoord As Coord_XY, ByVal M1_WL_Point As Coord_XY, ByVal AnyPointWL_IN As Coord_XY, ByRef CCDupTrigThisPointMachineAxisPosition As Coord_XY)
			Dim AnyPointAxisCoord As New Coord_XY
			AnyPointAxisCoord = Coord_T_Coord.GetMarkAxisCoord(M1MachineAxisCoord, M1_WL_Point, AnyPointWL_IN)
			CCDupTrigThisPointMachineAxisPosition = AnyPointAxisCoord
		End Sub

		''' <summary>
		''' Convenience overload that unpacks the base mark's axis coordinate, base WL coordinate
		''' and target WL coordinate from a MachinMark.
		''' </summary>
		Public Sub GetCCDMarkAxisCoord(ByVal MarkPram As MachinMark, ByRef CCDAnyAxisCoord As Coord_XY)
			GetCCDMarkAxisCoord(MarkPram.CCD_BaseMarkAxisCoord, MarkPram.BaseMarkWLCoord, MarkPram.PointAnyWLCoord, CCDAnyAxisCoord)
		End Sub

		''' <summary>
		''' Both marks are taken from Tno camera coordinates through Tno-to-T and then T-to-machine
		''' at table Y 0; GetPastPointLive_M then places the CAD paste point and its direction from
		''' the two measured marks, and also returns the measured-to-CAD ratio, difference and
		''' measured length.
		''' </summary>
		Public Sub GetPastePointY0_M_FromTno(ByVal M1_Axis_Position As Coord_XY, ByVal M1_CCD_Tno_X As Double, ByVal M1_CCD_Tno_Y As Double, ByVal M2_Axis_Position As Coord_XY, ByVal M2_CCD_Tno_X As Double, ByVal M2_CCD_Tno_Y As Double, ByVal Mark1_WL_Coord As Coord_XY, ByVal Mark2_WL_Coord As Coord_XY, ByVal PastePoint_WL_Coord As Coord_XY, ByVal PastePoint_WL_Angle As Double, ByRef OutPastePointY0_M_Coord As Coord_XY, ByRef OutPastePointY0Dir_M_Coord As Coord_XY, ByRef OutBigSmall_TwoMarkCheLiangChuCAD_BiLi As Double, ByRef OutBigSmall_TwoMarkCheLiangJianCAD_mm As Double, ByRef OutBigSmall_TwoMarkCheLiangLong_mm As Double)
			Dim M1_Y0_InM As New Coord_XY
			Dim M2_Y0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, M1_Axis_Position, New Coord_XY(M1_CCD_Tno_X, M1_CCD_Tno_Y), 0, M1_Y0_InM)
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, M2_Axis_Position, New Coord_XY(M2_CCD_Tno_X, M2_CCD_Tno_Y), 0, M2_Y0_InM)
			Coord_T_Coord.GetPastPointLive_M(M1_Y0_InM, M2_Y0_InM, Mark1_WL_Coord, Mark2_WL_Coord, PastePoint_WL_Coord, PastePoint_WL_Angle, 0, OutPastePointY0_M_Coord, OutPastePointY0Dir_M_Coord, OutBigSmall_TwoMarkCheLiangChuCAD_BiLi, OutBigSmall_TwoMarkCheLiangJianCAD_mm, OutBigSmall_TwoMarkCheLiangLong_mm)
		End Sub

		''' <summary>
		''' Same as the Tno version, but the camera results are already in T, so only the
		''' machine-to-T changer is applied.
		''' </summary>
		Public Sub GetPastePointY0_M_FromT(ByVal M1_Axis_Position As Coord_XY, ByVal M1_CCD_T_X As Double, ByVal M1_CCD_T_Y As Double, ByVal M2_Axis_Position As Coord_XY, ByVal M2_CCD_T_X As Double, ByVal M2_CCD_T_Y As Double, ByVal Mark1_WL_Coord As Coord_XY, ByVal Mark2_WL_Coord As Coord_XY, ByVal PastePoint_WL_Coord As Coord_XY, ByVal PastePoint_WL_Angle As Double, ByRef OutPastePointY0_M_Coord As Coord_XY, ByRef OutPastePointY0Dir_M_Coord As Coord_XY, ByRef OutBigSmall_TwoMarkCheLiangChuCAD_BiLi As Double, ByRef OutBigSmall_TwoMarkCheLiangJianCAD_mm As Double, ByRef OutBigSmall_TwoMarkCheLiangLong_mm As Double)
			Dim M1_Y0_InM As New Coord_XY
			Dim M2_Y0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordT_to_M_Y0(ChangCoord_M_T, M1_Axis_Position, New Coord_XY(M1_CCD_T_X, M1_CCD_T_Y), 0, M1_Y0_InM)
			Coord_T_Coord.ChangCoordT_to_M_Y0(ChangCoord_M_T, M2_Axis_Position, New Coord_XY(M2_CCD_T_X, M2_CCD_T_Y), 0, M2_Y0_InM)
			Coord_T_Coord.GetPastPointLive_M(M1_Y0_InM, M2_Y0_InM, Mark1_WL_Coord, Mark2_WL_Coord, PastePoint_WL_Coord, PastePoint_WL_Angle, 0, OutPastePointY0_M_Coord, OutPastePointY0Dir_M_Coord, OutBigSmall_TwoMarkCheLiangChuCAD_BiLi, OutBigSmall_TwoMarkCheLiangJianCAD_mm, OutBigSmall_TwoMarkCheLiangLong_mm)
		End Sub

		''' <summary>
		''' A second point is built from the paste point and its angle in Tno. Both points go
		''' through the same axis position and changers, so the line between them carries the paste
		''' direction into machine coordinates.
		''' </summary>
		Public Sub GetPastePointY0_M(ByVal PastePointCCD_Axis_Position As Coord_XY, ByVal PastePoint_CCD_Tno_X As Double, ByVal PastePoint_CCD_Tno_Y As Double, ByVal PastePoint_CCD_Tno_A_Reg As Double, ByRef OutPastePointY0_M_Coord As Coord_XY, ByRef OutPastePointY0Dir_M_Coord As Coord_XY)
			Dim PastePointY0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, PastePointCCD_Axis_Position, New Coord_XY(PastePoint_CCD_Tno_X, PastePoint_CCD_Tno_Y), 0, PastePointY0_InM)
			OutPastePointY0_M_Coord = PastePointY0_InM

			Dim DirPoint_InTno As New Coord_XY
			Coord_T_Coord.PointAngle_ToPointPoint(New Coord_XY(PastePoint_CCD_Tno_X, PastePoint_CCD_Tno_Y), PastePoint_CCD_Tno_A_Reg, DirPoint_InTno)
			Dim DirPointY0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, PastePointCCD_Axis_Position, DirPoint_InTno, 0, DirPointY0_InM)
			OutPastePointY0Dir_M_Coord = DirPointY0_InM
		End Sub

		''' <summary>
		''' Same as the angle overload, except the direction comes from a given point that
		''' GetDirPoint_InOne relates to the base point before conversion.
		''' </summary>
		Public Sub GetPastePointY0_M(ByVal PastePointCCD_Axis_Position As Coord_XY, ByVal PastePoint_CCD_Tno_X As Double, ByVal PastePoint_CCD_Tno_Y As Double, ByVal PastePoint_CCD_Tno_DirPoint As Coord_XY, ByRef OutPastePointY0_M_Coord As Coord_XY, ByRef OutPastePointY0Dir_M_Coord As Coord_XY)
			Dim PastePointY0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, PastePointCCD_Axis_Position, New Coord_XY(PastePoint_CCD_Tno_X, PastePoint_CCD_Tno_Y), 0, PastePointY0_InM)
			OutPastePointY0_M_Coord = PastePointY0_InM

			Dim DirPoint_InTno As New Coord_XY
			Coord_T_Coord.GetDirPoint_InOne(New Coord_XY(PastePoint_CCD_Tno_X, PastePoint_CCD_Tno_Y), PastePoint_CCD_Tno_DirPoint, DirPoint_InTno)
			Dim DirPointY0_InM As New Coord_XY
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, PastePointCCD_Axis_Position, DirPoint_InTno, 0, DirPointY0_InM)
			OutPastePointY0Dir_M_Coord = DirPointY0_InM
		End Sub

		''' <summary>
		''' Both points are already in T, so each goes straight through the T-to-machine conversion
		''' with the same axis position.
		''' </summary>
		Public Sub GetPastePointY0_M(ByVal PastePointCCD_Axis_Position As Coord_XY, ByVal PastePoint_CCD_T_BasePoint As Coord_XY, ByVal PastePoint_CCD_T_DirPoint As Coord_XY, ByRef OutPastePointY0_M_Coord As Coord_XY, ByRef OutPastePointY0Dir_M_Coord As Coord_XY)
			Coord_T_Coord.ChangCoordT_to_M_Y0(ChangCoord_M_T, PastePointCCD_Axis_Position, PastePoint_CCD_T_BasePoint, 0, OutPastePointY0_M_Coord)
			Coord_T_Coord.ChangCoordT_to_M_Y0(ChangCoord_M_T, PastePointCCD_Axis_Position, PastePoint_CCD_T_DirPoint, 0, OutPastePointY0Dir_M_Coord)
		End Sub

		Public Sub GetPastePointAxisY_EveryTime_TnoToM(ByVal PtP_PastePointCCD_Result_Tno As PtP_PastePointCCD, ByVal Tabl_AxisY_EveryTime As Double, ByRef OutPastePointAxisY_EveryTime_M_Coord As Coord_XY)
			' Uses the axis position stored in the camera result and the given table Y in place of
			' 0, so the output is at that table Y rather than at Y0.
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(PtP_PastePointCCD_Result_Tno.CurrentAxisX, PtP_PastePointCCD_Result_Tno.CurrentAxisY), New Coord_XY(PtP_PastePointCCD_Result_Tno.PastePointInCCD_X, PtP_PastePointCCD_Result_Tno.PastePointInCCD_Y), Tabl_AxisY_EveryTime, OutPastePointAxisY_EveryTime_M_Coord)
		End Sub

		''' <summary>
		''' The T result is converted to Tno first, angle included, but only its X and Y go on to
		''' the machine conversion.
		''' </summary>
		Public Sub GetPastePointAxisY_EveryTime_T_ToM(ByVal PtP_PastePointCCD_Result_T As PtP_PastePointCCD, ByVal Tabl_AxisY_EveryTime As Double, ByRef OutPastePointAxisY_EveryTime_M_Coord As Coord_XY)
			Dim PastePoint_InT As New Coord_XYA(PtP_PastePointCCD_Result_T.PastePointInCCD_X, PtP_PastePointCCD_Result_T.PastePointInCCD_Y, PtP_PastePointCCD_Result_T.PastePointInCCD_Reg)
			Dim PastePoint_InTno As New Coord_XYA
			GetCoordChang_UpCCD_TToTno(PastePoint_InT, PastePoint_InTno)
			Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, New Coord_XY(PtP_PastePointCCD_Result_T.CurrentAxisX, PtP_PastePointCCD_Result_T.CurrentAxisY), New Coord_XY(PastePoint_InTno.X, PastePoint_InTno.Y), Tabl_AxisY_EveryTime, OutPastePointAxisY_EveryTime_M_Coord)
		End Sub

		Private Sub GetPastePointBackSeeCoord(ByVal PastePointY0_M As Coord_XY, ByRef MachineAxisToGoPosition As Coord_XY)
			Dim BackSeeCoord As New Coord_XY
			' The back-see position is derived from the Y0 paste point and the head-centre A/B
			' held by ChangCoord_M_T.
			Dim M_T_AB As New Coord_XY(ChangCoord_M_T.Get_A(), ChangCoord_M_T.Get_B())
			BackSeeCoord = Coord_T_Coord.GetBackSeeCoord(PastePointY0_M, M_T_AB)
			MachineAxisToGoPosition = BackSeeCoord
		End Sub

		''' <summary>
		''' Subtracts the current table Y to return to Y0 first, e.g. (120,80) at table Y 30 becomes
		''' (120,50) before the back-see calculation.
		''' </summary>
		Public Sub GetPasteBackSeeCoord(ByVal CurrentPoin_M_in As Coord_XY, ByVal Current_Y As Double, ByRef MachineAxisToGoPosition As Coord_XY)
			Dim PastePointY0_M As New Coord_XY
			PastePointY0_M.X = CurrentPoin_M_in.X
			PastePointY0_M.Y = CurrentPoin_M_in.Y - Current_Y
			GetPastePointBackSeeCoord(PastePointY0_M, MachineAxisToGoPosition)
		End Sub


	End Class






End Module
