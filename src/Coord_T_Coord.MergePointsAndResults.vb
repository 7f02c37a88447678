' Merges several vision measurements of one part into a single point, with an angle and
' pair-spacing lengths, for a four-point case and a two-point case, in head, table and WL forms.
' Each merge method first brings its inputs into one common frame, then hands the common-frame
' points to Get4pResultInOneCoordSys or PointPoint_ToPointAngle. Head results go through
' GetTrigPointResult_M_FromAnyPiont. Table results go through ChangCoordT_to_M_Y0 and then
' GetY0M_To_T at origin (0,0). WL inputs are used as given. Results are written into fields of the
' output holder classes declared below, so their nested point objects must already exist. Most of
' these small data classes share one pattern: public fields, a SetPram that fills them, a
' constructor delegating to SetPram, a parameterless constructor, and CopyMyself for
' field-by-field copies.
Partial Public Module Coord_T_Coord
    Partial Public Class HC_MachineSystemTwoCCD

        ''' <summary>
        ''' Merges four head measurements into one trigger point. Each CCD reading is paired with
        ''' the X-axis position and C-axis angle recorded with it, so the four captures may come
        ''' from different axis positions. Failures come back through Out_IsEorr and Out_EorrString
        ''' instead of being thrown. On success Out_EorrString is left untouched, so callers should
        ''' test Out_IsEorr and not the string.
        ''' </summary>
        Public Sub GetCcd4PointToOnePointInTrig_Head(P1_CCDResultTP_M_In As CCDResultTP_WithAxisX, P2_CCDResultTP_M_In As CCDResultTP_WithAxisX, _
                                                 P3_CCDResultTP_M_In As CCDResultTP_WithAxisX, P4_CCDResultTP_M_In As CCDResultTP_WithAxisX, _
                                                 ByRef Out_IsEorr As Boolean, ByRef Out_EorrString As String, ByRef OutPointInM As CCDResultTP_4ToOne)
            '由P4点结果得到的四点合一的触发点在M坐标系下的坐标
            Out_IsEorr = False
            Try
                '得到触发点在Ｔ坐标下的P1点坐标
                Dim P1_coordT As New Coord_XY
                ' Each point is converted on its own, using only its own axis readings. The P1..P4
                ' order must be kept, because the merged result carries separate P13 and P24
                ' lengths.
                GetTrigPointResult_M_FromAnyPiont(New Coord_XY(P1_CCDResultTP_M_In.CCD_X, P1_CCDResultTP_M_In.CCD_Y), P1_CCDResultTP_M_In.CurrentAxisX_Coord, P1_CCDResultTP_M_In.CurrentAxisC_AngleDeg, P1_coordT)
                Dim P2_coordT As New Coord_XY
                GetTrigPointResult_M_FromAnyPiont(New Coord_XY(P2_CCDResultTP_M_In.CCD_X, P2_CCDResultTP_M_In.CCD_Y), P2_CCDResultTP_M_In.CurrentAxisX_Coord, P2_CCDResultTP_M_In.CurrentAxisC_AngleDeg, P2_coordT)
                Dim P3_coordT As New Coord_XY
                GetTrigPointResult_M_FromAnyPiont(New Coord_XY(P3_CCDResultTP_M_In.CCD_X, P3_CCDResultTP_M_In.CCD_Y), P3_CCDResultTP_M_In.CurrentAxisX_Coord, P3_CCDResultTP_M_In.CurrentAxisC_AngleDeg, P3_coordT)
                Dim P4_coordT As New Coord_XY
                GetTrigPointResult_M_FromAnyPiont(New Coord_XY(P4_CCDResultTP_M_In.CCD_X, P4_CCDResultTP_M_In.CCD_Y), P4_CCDResultTP_M_In.CurrentAxisX_Coord, P4_CCDResultTP_M_In.CurrentAxisC_AngleDeg, P4_coordT)
                ' The merge mode comes from the shared SomePointChangOnePointType member, so every
                ' four-point method in this class follows the same setting.
                Get4pResultInOneCoordSys(P1_coordT, P2_coordT, P3_coordT, P4_coordT, OutPointInM, SomePointChangOnePointType)
                ' The merged point is reported with the C-axis angle cleared to 0, whatever the
                ' four captures' C angles were.
                OutPointInM.CurrentAxisC_AngleDeg = 0
            Catch ex As Exception
                ' Any exception from the conversions or the merge lands here. OutPointInM is then
                ' left in whatever state it had reached.
                Out_IsEorr = True
                Out_EorrString = "GetCcd4PointToOnePointInTrig_Head函数中出错：" & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Four-point merge for table captures. Only the axis X/Y and the CCD X/Y of each input are
        ''' read; PastePointInCCD_Reg is ignored, and the merged angle comes from the geometry of
        ''' the four points. Out_ResultTable_4ToOne must be a constructed instance. If it is
        ''' Nothing, the field writes below throw inside the Try and are reported through
        ''' Out_IsEorr.
        ''' </summary>
        Public Sub GetOnePointFrom4Point_X0Y0_Table(PtP_PastePointCCD_ResultInT_NoAngle_P1 As PtP_PastePointCCD, PtP_PastePointCCD_ResultInT_NoAngle_P2 As PtP_PastePointCCD, _
                                                PtP_PastePointCCD_ResultInT_NoAngle_P3 As PtP_PastePointCCD, PtP_PastePointCCD_ResultInT_NoAngle_P4 As PtP_PastePointCCD, _
                                                ByRef Out_IsEorr As Boolean, ByRef Out_EorrString As String, ByRef Out_ResultTable_4ToOne As CCDResultTable_4ToOne)
            Out_IsEorr = False
            Try
                '得到触发点在Ｔ坐标下的P1点坐标
                Dim P1_coord_M_XYWL_IncludNewXY As New Coord_XY
                Dim P1_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P1.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_P1.CurrentAxisY)
                ' Combines the axis position at capture with the CCD-found point through the
                ' shared ChangCoord_M_T calibration, passing an angle of 0.
                ChangCoordT_to_M_Y0(ChangCoord_M_T, P1_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P1.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_P1.PastePointInCCD_Y), 0, P1_coord_M_XYWL_IncludNewXY)
                Dim P2_coord_M_XYWL_IncludNewXY As New Coord_XY
                Dim P2_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P2.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_P2.CurrentAxisY)
                ChangCoordT_to_M_Y0(ChangCoord_M_T, P2_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P2.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_P2.PastePointInCCD_Y), 0, P2_coord_M_XYWL_IncludNewXY)
                Dim P3_coord_M_XYWL_IncludNewXY As New Coord_XY
                Dim P3_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P3.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_P3.CurrentAxisY)
                ChangCoordT_to_M_Y0(ChangCoord_M_T, P3_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P3.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_P3.PastePointInCCD_Y), 0, P3_coord_M_XYWL_IncludNewXY)
                Dim P4_coord_M_XYWL_IncludNewXY As New Coord_XY
                Dim P4_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P4.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_P4.CurrentAxisY)
                ChangCoordT_to_M_Y0(ChangCoord_M_T, P4_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_P4.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_P4.PastePointInCCD_Y), 0, P4_coord_M_XYWL_IncludNewXY)

                Dim P1_coordTy0 As New Coord_XY
                ' Re-expresses each point against origin (0,0). All four then share one reference
                ' instead of each capture's own axis position, which is why the output axis fields
                ' are set to 0 below.
                GetY0M_To_T(P1_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), P1_coordTy0)

                Dim P2_coordTy0 As New Coord_XY
                GetY0M_To_T(P2_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), P2_coordTy0)

                Dim P3_coordTy0 As New Coord_XY
                GetY0M_To_T(P3_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), P3_coordTy0)

                Dim P4_coordTy0 As New Coord_XY
                GetY0M_To_T(P4_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), P4_coordTy0)
                ' A fresh local result is used. Only its X, Y, angle and the two lengths are
                ' copied out, and its CurrentAxisC_AngleDeg is dropped.
                Dim NewResult4To1 As New CCDResultTP_4ToOne
                Get4pResultInOneCoordSys(P1_coordTy0, P2_coordTy0, P3_coordTy0, P4_coordTy0, NewResult4To1, SomePointChangOnePointType)
                ' The merged angle stays in the CCD_A_Reg form, because PastePointInCCD_Reg holds
                ' that same form; no unit conversion happens here.
                Out_ResultTable_4ToOne.TablePointInT_Reg.PastePointInCCD_X = NewResult4To1.CCD_X
                Out_ResultTable_4ToOne.TablePointInT_Reg.PastePointInCCD_Y = NewResult4To1.CCD_Y
                Out_ResultTable_4ToOne.TablePointInT_Reg.PastePointInCCD_Reg = NewResult4To1.CCD_A_Reg
                ' Zero axis values mark the point as expressed relative to the origin used above,
                ' not to a real axis position.
                Out_ResultTable_4ToOne.TablePointInT_Reg.CurrentAxisX = 0
                Out_ResultTable_4ToOne.TablePointInT_Reg.CurrentAxisY = 0
                ' The P13 and P24 lengths come straight from the merge, measured in the same
                ' origin-based frame as the point.
                Out_ResultTable_4ToOne.Table_CheLiangLong13 = NewResult4To1.TwoPointInHead_CheLiangLongP13
                Out_ResultTable_4ToOne.Table_CheLiangLong24 = NewResult4To1.TwoPointInHead_CheLiangLongP24

                P1_coord_M_XYWL_IncludNewXY = Nothing
                P2_coord_M_XYWL_IncludNewXY = Nothing
                P3_coord_M_XYWL_IncludNewXY = Nothing
                P4_coord_M_XYWL_IncludNewXY = Nothing
                P1_coordTy0 = Nothing
                P2_coordTy0 = Nothing
                P3_coordTy0 = Nothing
                P4_coordTy0 = Nothing
                NewResult4To1 = Nothing
            Catch ex As Exception
                Out_IsEorr = True
                Out_EorrString = "GetOnePointFrom4Point_X0Y0_Table 函数中出错：" & ex.Message
            End Try
        End Sub


        ''' <summary>
        ''' Four-point merge for WL inputs. There is no frame conversion, so WL_X and WL_Y go to the
        ''' merge unchanged and each input's WL_A is ignored. There is no Try, so exceptions reach
        ''' the caller. The output's WLPointInWL_Deg must already be allocated.
        ''' </summary>
        Public Sub GetOnePointFrom4Point_WL(P1_WL_In As PastePointWL, P2_WL_In As PastePointWL, P3_WL_In As PastePointWL, P4_WL_In As PastePointWL, ByRef Out_ResultTableWL_4ToOne As CCDResultWL_4ToOne)

            Dim P1_WLTrig As New Coord_XY(P1_WL_In.WL_X, P1_WL_In.WL_Y)
            Dim P2_WLTrig As New Coord_XY(P2_WL_In.WL_X, P2_WL_In.WL_Y)
            Dim P3_WLTrig As New Coord_XY(P3_WL_In.WL_X, P3_WL_In.WL_Y)
            Dim P4_WLTrig As New Coord_XY(P4_WL_In.WL_X, P4_WL_In.WL_Y)
            Dim NewResult4To1 As New CCDResultTP_4ToOne
            ' Uses the same shared merge mode as the head and table four-point methods.
            Get4pResultInOneCoordSys(P1_WLTrig, P2_WLTrig, P3_WLTrig, P4_WLTrig, NewResult4To1, SomePointChangOnePointType)
            Out_ResultTableWL_4ToOne.WLPointInWL_Deg.WL_X = NewResult4To1.CCD_X
            Out_ResultTableWL_4ToOne.WLPointInWL_Deg.WL_Y = NewResult4To1.CCD_Y
            ' Unlike the table version, the angle is converted with ChangAngleRegToDeg, because
            ' this output stores it in a _Deg field.
            Out_ResultTableWL_4ToOne.WLPointInWL_Deg.WL_A = ChangAngleRegToDeg(NewResult4To1.CCD_A_Reg)
            Out_ResultTableWL_4ToOne.WL_CheLiangLong13 = NewResult4To1.TwoPointInHead_CheLiangLongP13
            Out_ResultTableWL_4ToOne.WL_CheLiangLong24 = NewResult4To1.TwoPointInHead_CheLiangLongP24
        End Sub


        ''' <summary>
        ''' Two-point merge for table captures. Both captures are converted exactly as in the
        ''' four-point table method. The point and direction come from PointPoint_ToPointAngle, and
        ''' the length is the A–B distance. There is no Try, so conversion errors and a Nothing
        ''' output propagate to the caller rather than setting Out_IsEorr.
        ''' </summary>
        Public Sub GetOnePointFromTwoPoint_X0Y0_Table(PtP_PastePointCCD_ResultInT_NoAngle_A As PtP_PastePointCCD, PtP_PastePointCCD_ResultInT_NoAngle_B As PtP_PastePointCCD, _
                                                      TrueIsBaseA_FalseIsBaseMidle As Boolean, ByRef Out_IsEorr As Boolean, ByRef Out_EorrString As String, ByRef Out_ResultTable_TwoToOne As CCDResultTable_TwoToOne)


            '得到触发点在Ｔ坐标下的P1点坐标
            Dim A_coord_M_XYWL_IncludNewXY As New Coord_XY
            Dim A_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_A.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_A.CurrentAxisY)
            ' Same conversion as the four-point table path: the axis position plus the CCD point
            ' through ChangCoord_M_T, with angle 0.
            ChangCoordT_to_M_Y0(ChangCoord_M_T, A_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_A.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_A.PastePointInCCD_Y), 0, A_coord_M_XYWL_IncludNewXY)
            Dim B_coord_M_XYWL_IncludNewXY As New Coord_XY
            Dim B_coordT As New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_B.CurrentAxisX, PtP_PastePointCCD_ResultInT_NoAngle_B.CurrentAxisY)
            ChangCoordT_to_M_Y0(ChangCoord_M_T, B_coordT, New Coord_XY(PtP_PastePointCCD_ResultInT_NoAngle_B.PastePointInCCD_X, PtP_PastePointCCD_ResultInT_NoAngle_B.PastePointInCCD_Y), 0, B_coord_M_XYWL_IncludNewXY)

            ' Only bit-identical converted coordinates count as the same point; a difference in
            ' the last digit passes. The error is only flagged and the method keeps running,
            ' filling the output with a zero length, so callers must check Out_IsEorr.
            ' Out_EorrString is not cleared when the points differ.
            If A_coord_M_XYWL_IncludNewXY.X = B_coord_M_XYWL_IncludNewXY.X And A_coord_M_XYWL_IncludNewXY.Y = B_coord_M_XYWL_IncludNewXY.Y Then
                Out_IsEorr = True
                Out_EorrString = "你输入的两个点为同一个点！无法计算"
            Else
                Out_IsEorr = False
            End If
            ' The distance uses the converted points before the move to the (0,0) origin. For
            ' example, A=(0,0) and B=(3,4) give √(9+16)=5.
            Out_ResultTable_TwoToOne.Table_CheLiangLong13 = Math.Sqrt((A_coord_M_XYWL_IncludNewXY.X - B_coord_M_XYWL_IncludNewXY.X) ^ 2 + (A_coord_M_XYWL_IncludNewXY.Y - B_coord_M_XYWL_IncludNewXY.Y) ^ 2)
            Dim C_Reg_TableM As New Coord_XYA
            Dim Base_Point_TableM As Coord_XY
            Dim A_coordTy0 As New Coord_XY
            GetY0M_To_T(A_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), A_coordTy0)

            Dim B_coordTy0 As New Coord_XY
            GetY0M_To_T(B_coord_M_XYWL_IncludNewXY, New Coord_XY(0, 0), B_coordTy0)

            ' True takes A as the base point and False takes the A–B midpoint; the direction is
            ' measured toward B either way. Because the ElseIf tests the only other Boolean value,
            ' exactly one branch always runs.
            If TrueIsBaseA_FalseIsBaseMidle = True Then
                PointPoint_ToPointAngle(A_coordTy0, B_coordTy0, C_Reg_TableM)
            ElseIf TrueIsBaseA_FalseIsBaseMidle = False Then
                ' Example: A=(0,0) and B=(10,4) give the base point (5,2), while the direction
                ' still points at B=(10,4).
                Base_Point_TableM = New Coord_XY((A_coordTy0.X + B_coordTy0.X) / 2, (A_coordTy0.Y + B_coordTy0.Y) / 2)
                PointPoint_ToPointAngle(Base_Point_TableM, B_coordTy0, C_Reg_TableM)
            End If
            Out_ResultTable_TwoToOne.TablePointInT_Reg.PastePointInCCD_X = C_Reg_TableM.X
            Out_ResultTable_TwoToOne.TablePointInT_Reg.PastePointInCCD_Y = C_Reg_TableM.Y
            ' The angle is converted with ChangAngleDegToReg, because PastePointInCCD_Reg holds
            ' the Reg form. The WL two-point method stores the same A value directly into a _Deg
            ' field.
            Out_ResultTable_TwoToOne.TablePointInT_Reg.PastePointInCCD_Reg = ChangAngleDegToReg(C_Reg_TableM.A)
            ' As in the four-point path, zero axis values mark a point expressed relative to the
            ' (0,0) origin.
            Out_ResultTable_TwoToOne.TablePointInT_Reg.CurrentAxisX = 0
            Out_ResultTable_TwoToOne.TablePointInT_Reg.CurrentAxisY = 0


            A_coord_M_XYWL_IncludNewXY = Nothing
            B_coord_M_XYWL_IncludNewXY = Nothing
            C_Reg_TableM = Nothing
            Base_Point_TableM = Nothing
            A_coordT = Nothing
            B_coordT = Nothing
        End Sub

        ''' <summary>
        ''' Two-point merge on raw WL values, with no frame conversion and no same-point check.
        ''' Identical inputs yield a length of 0 and whatever PointPoint_ToPointAngle returns for a
        ''' zero-length direction. The output's WLPointInWL_Deg must already exist.
        ''' </summary>
        Public Sub GetOnePointFromTwoPoint_WL(A_WL_In As PastePointWL, B_WL_In As PastePointWL, TrueIsBaseA_FalseIsBaseMidle As Boolean, ByRef OutPointInWL_Deg As CCDResultWL_TwoToOne)

            ' Straight-line A–B distance; for example, (1,1) and (4,5) give 5.
            OutPointInWL_Deg.WL_CheLiangLong13 = Math.Sqrt((A_WL_In.WL_X - B_WL_In.WL_X) ^ 2 + (A_WL_In.WL_Y - B_WL_In.WL_Y) ^ 2)
            Dim C_Reg_TableM As New Coord_XYA
            If TrueIsBaseA_FalseIsBaseMidle = True Then
                ' The base is A itself. The angle is stored as returned, without the Reg
                ' conversion the table version applies.
                PointPoint_ToPointAngle(New Coord_XY(A_WL_In.WL_X, A_WL_In.WL_Y), New Coord_XY(B_WL_In.WL_X, B_WL_In.WL_Y), C_Reg_TableM)
                OutPointInWL_Deg.WLPointInWL_Deg.WL_X = C_Reg_TableM.X
                OutPointInWL_Deg.WLPointInWL_Deg.WL_Y = C_Reg_TableM.Y
                OutPointInWL_Deg.WLPointInWL_Deg.WL_A = C_Reg_TableM.A
            Else
                ' Midpoint base; for example, (2,0) and (6,2) give (4,1), with the direction still
                ' measured toward B.
                Dim Base_Point_TableM As New Coord_XY((A_WL_In.WL_X + B_WL_In.WL_X) / 2, (A_WL_In.WL_Y + B_WL_In.WL_Y) / 2)
                PointPoint_ToPointAngle(Base_Point_TableM, New Coord_XY(B_WL_In.WL_X, B_WL_In.WL_Y), C_Reg_TableM)
                OutPointInWL_Deg.WLPointInWL_Deg.WL_X = C_Reg_TableM.X
                OutPointInWL_Deg.WLPointInWL_Deg.WL_Y = C_Reg_TableM.Y
                OutPointInWL_Deg.WLPointInWL_Deg.WL_A = C_Reg_TableM.A
            End If

        End Sub
    End Class

    ''' <summary>
    ''' One table capture: the axis X/Y at the moment of capture plus the point and angle found in
    ''' the image. The merge methods also reuse it as the output point, with the axis fields set to
    ''' 0.
    ''' </summary>
    Public Class PtP_PastePointCCD
        Public CurrentAxisX As Double
        Public CurrentAxisY As Double
        Public PastePointInCCD_X As Double
        Public PastePointInCCD_Y As Double
        Public PastePointInCCD_Reg As Double

        Public Function GetCurrentAxisXY() As Coord_XY
            Dim PtCoord As New Coord_XY

            PtCoord.X = CurrentAxisX
            PtCoord.Y = CurrentAxisY
            Return PtCoord
        End Function

        Public Function GetCcdResultXY() As Coord_XY
            Dim PtCoord As New Coord_XY

            PtCoord.X = PastePointInCCD_X
            PtCoord.Y = PastePointInCCD_Y
            Return PtCoord
        End Function

        ''' <summary>
        ''' Packs PastePointInCCD_Reg into A unchanged, with no unit conversion.
        ''' </summary>
        Public Function GetCcdResultXYA_Reg() As Coord_XYA
            Dim Pt_XYA As New Coord_XYA

            Pt_XYA.X = PastePointInCCD_X
            Pt_XYA.Y = PastePointInCCD_Y
            Pt_XYA.A = PastePointInCCD_Reg
            Return Pt_XYA
        End Function

        ''' <summary>
        ''' The constructor delegates to this method, so it is the single place the field
        ''' assignments happen.
        ''' </summary>
        Public Sub SetPram(CurrentAxisCoord As Coord_XY, PastePointInCCD_Reg_In As Coord_XYA)
            CurrentAxisX = CurrentAxisCoord.X
            CurrentAxisY = CurrentAxisCoord.Y
            PastePointInCCD_X = PastePointInCCD_Reg_In.X
            PastePointInCCD_Y = PastePointInCCD_Reg_In.Y
            PastePointInCCD_Reg = PastePointInCCD_Reg_In.A

        End Sub

        Public Sub New(ByVal CurrentAxisCoord As Coord_XY, PastePointInCCD_Reg_In As Coord_XYA)
            SetPram(CurrentAxisCoord, PastePointInCCD_Reg_In)
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Overwrites this object's fields instead of replacing the object, so references held
        ''' elsewhere see the new values. The source must not be Nothing.
        ''' </summary>
        Public Sub CopyMyself(ByVal PtP_PastePointCCD_In As PtP_PastePointCCD)
            CurrentAxisX = PtP_PastePointCCD_In.CurrentAxisX
            CurrentAxisY = PtP_PastePointCCD_In.CurrentAxisY
            PastePointInCCD_X = PtP_PastePointCCD_In.PastePointInCCD_X
            PastePointInCCD_Y = PtP_PastePointCCD_In.PastePointInCCD_Y
            PastePointInCCD_Reg = PtP_PastePointCCD_In.PastePointInCCD_Reg
        End Sub
    End Class
    ''' <summary>
    ''' One mark sighting recorded three ways: the axis position, the mark's position in the CCD
    ''' image, and its WL position.
    ''' </summary>
    Public Class CCDResultMark
        Public CurrentAxisX As Double
        Public CurrentAxisY As Double
        Public CurrentCCD_X As Double
        Public CurrentCCD_Y As Double

        Public MarkWL_X As Double
        Public MarkWL_Y As Double
        Sub SetPram(CurrentAxisCoord As Coord_XY, MarkInCCD As Coord_XY, MarkInWL As Coord_XY)
            CurrentAxisX = CurrentAxisCoord.X
            CurrentAxisY = CurrentAxisCoord.Y
            CurrentCCD_X = MarkInCCD.X
            CurrentCCD_Y = MarkInCCD.Y
            MarkWL_X = MarkInWL.X
            MarkWL_Y = MarkInWL.Y
        End Sub

        Public Function GetCurrentAxis() As Coord_XY
            Dim PtCoord As New Coord_XY
            PtCoord.X = CurrentAxisX
            PtCoord.Y = CurrentAxisY
            Return PtCoord
        End Function

        Public Function GetCurrentCCD() As Coord_XY
            Dim PtCoord As New Coord_XY
            PtCoord.X = CurrentCCD_X
            PtCoord.Y = CurrentCCD_Y
            Return PtCoord
        End Function

        Public Function GetCurrentWL() As Coord_XY
            Dim PtCoord As New Coord_XY
            PtCoord.X = MarkWL_X
            PtCoord.Y = MarkWL_Y
            Return PtCoord
        End Function
        Public Sub New(ByVal CurrentAxisCoord As Coord_XY, MarkInCCD As Coord_XY, MarkInWL As Coord_XY)
            SetPram(CurrentAxisCoord, MarkInCCD, MarkInWL)
        End Sub
        Public Sub New()
        End Sub
        Public Sub CopyMyself(ByVal CCDResultMark_In As CCDResultMark)
            CurrentAxisX = CCDResultMark_In.CurrentAxisX
            CurrentAxisY = CCDResultMark_In.CurrentAxisY
            CurrentCCD_X = CCDResultMark_In.CurrentCCD_X
            CurrentCCD_Y = CCDResultMark_In.CurrentCCD_Y
            MarkWL_X = CCDResultMark_In.MarkWL_X
            MarkWL_Y = CCDResultMark_In.MarkWL_Y
        End Sub
    End Class
    ''' <summary>
    ''' A point with an angle in the WL form. GetOnePointFrom4Point_WL and
    ''' GetOnePointFromTwoPoint_WL read only its X and Y.
    ''' </summary>
    Public Class PastePointWL
        Public WL_X As Double
        Public WL_Y As Double
        Public WL_A As Double

        Public Sub SetPram(PastePointWL_X As Double, PastePointWL_Y As Double, PastePointWL_A As Double)
            WL_X = PastePointWL_X
            WL_Y = PastePointWL_Y
            WL_A = PastePointWL_A
        End Sub

        Public Sub New(ByVal PastePointWL_X As Double, ByVal PastePointWL_Y As Double, ByVal PastePointWL_A As Double)
            SetPram(PastePointWL_X, PastePointWL_Y, PastePointWL_A)
        End Sub

        Public Sub New()

        End Sub
        Public Sub CopyMyself(ByVal PastePointWL_In As PastePointWL)
            WL_X = PastePointWL_In.WL_X
            WL_Y = PastePointWL_In.WL_Y
            WL_A = PastePointWL_In.WL_A

        End Sub
        Public Function GetMyselfXY() As Coord_XY
            Dim PtCoord As New Coord_XY(WL_X, WL_Y)
            Return PtCoord
        End Function
        Public Function GetMyselfXYA() As Coord_XYA
            Dim PtCoord As New Coord_XYA(WL_X, WL_Y, WL_A)
            Return PtCoord
        End Function
    End Class


    ''' <summary>
    ''' An absolute X, Y and degree target, all defaulting to 0. Unlike most classes here, it has no
    ''' SetPram, and its constructor assigns the fields directly.
    ''' </summary>
    Public Class AxisPastePointToGo
        Public CoordABS_X As Double = 0
        Public CoordABS_Y As Double = 0
        Public CoordABS_Deg As Double = 0

        Sub New(ByVal CoordABS_X_Temp As Double, ByVal CoordABS_Y_Temp As Double, ByVal CoordABS_Deg_Temp As Double)
            CoordABS_X = CoordABS_X_Temp
            CoordABS_Y = CoordABS_Y_Temp
            CoordABS_Deg = CoordABS_Deg_Temp
        End Sub
        Public Sub New()
        End Sub
        Public Sub CopyMyself(ByVal AxisPastePointToGo_In As AxisPastePointToGo)
            CoordABS_X = AxisPastePointToGo_In.CoordABS_X
            CoordABS_Y = AxisPastePointToGo_In.CoordABS_Y
            CoordABS_Deg = AxisPastePointToGo_In.CoordABS_Deg


        End Sub
    End Class

    '两点合一出结果的点结构
    Public Class CCDResultTP_TwoToOne

        ''' <summary>
        ''' The merged X, Y and angle, with the angle held in the Reg form, matching the CCD_A_Reg
        ''' naming used by the merge methods.
        ''' </summary>
        Public CCD_X As Double
        Public CCD_Y As Double
        Public CCD_A_Reg As Double

        Public CurrentAxisC_AngleDeg As Double
        ''' <summary>
        ''' A single pair length, because a two-point merge has only one pair.
        ''' </summary>
        Public TwoPointInHead_CheLiangLong As Double
        Public Sub SetPram(CCD_X_In As Double, CCD_Y_In As Double, CCD_A_In As Double, CurrentAxisC_AngleDeg_In As Double, TwoPointLong_In As Double)
            CCD_X = CCD_X_In
            CCD_Y = CCD_Y_In
            CCD_A_Reg = CCD_A_In
            CurrentAxisC_AngleDeg = CurrentAxisC_AngleDeg_In
            TwoPointInHead_CheLiangLong = TwoPointLong_In
        End Sub

        Public Sub New(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal TwoPointLong_In As Double)
            SetPram(CCD_X_In, CCD_Y_In, CCD_A_In, CurrentAxisC_AngleDeg_In, TwoPointLong_In)
        End Sub

        Public Sub New()
        End Sub
        Public Sub CopyMyself(ByVal CCDResultTP_In As CCDResultTP_TwoToOne)
            CCD_X = CCDResultTP_In.CCD_X
            CCD_Y = CCDResultTP_In.CCD_Y
            CCD_A_Reg = CCDResultTP_In.CCD_A_Reg
            CurrentAxisC_AngleDeg = CCDResultTP_In.CurrentAxisC_AngleDeg
            TwoPointInHead_CheLiangLong = CCDResultTP_In.TwoPointInHead_CheLiangLong

        End Sub
    End Class


    ''' <summary>
    ''' Merge result filled by Get4pResultInOneCoordSys. Callers in this module read CCD_X, CCD_Y,
    ''' CCD_A_Reg and both lengths; only the head method also sets CurrentAxisC_AngleDeg.
    ''' </summary>
    Public Class CCDResultTP_4ToOne

        Public CCD_X As Double
        Public CCD_Y As Double
        Public CCD_A_Reg As Double

        Public CurrentAxisC_AngleDeg As Double
        ''' <summary>
        ''' Two separate pair lengths, one for points 1 and 3 and one for points 2 and 4, so input
        ''' order decides which value lands in which field.
        ''' </summary>
        Public TwoPointInHead_CheLiangLongP13 As Double
        Public TwoPointInHead_CheLiangLongP24 As Double
        Public Sub SetPram(CCD_X_In As Double, CCD_Y_In As Double, CCD_A_In As Double, CurrentAxisC_AngleDeg_In As Double, TwoPointLongP13_In As Double, TwoPointLongP24_In As Double)
            CCD_X = CCD_X_In
            CCD_Y = CCD_Y_In
            CCD_A_Reg = CCD_A_In
            CurrentAxisC_AngleDeg = CurrentAxisC_AngleDeg_In
            TwoPointInHead_CheLiangLongP13 = TwoPointLongP13_In
            TwoPointInHead_CheLiangLongP24 = TwoPointLongP24_In
        End Sub

        Public Sub New(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal TwoPointLongP13_In As Double, ByVal TwoPointLongP24_In As Double)
            SetPram(CCD_X_In, CCD_Y_In, CCD_A_In, CurrentAxisC_AngleDeg_In, TwoPointLongP13_In, TwoPointLongP24_In)
        End Sub

        Public Sub New()
        End Sub
        Public Sub CopyMyself(ByVal CCDResultTP_In As CCDResultTP_4ToOne)
            CCD_X = CCDResultTP_In.CCD_X
            CCD_Y = CCDResultTP_In.CCD_Y
            CCD_A_Reg = CCDResultTP_In.CCD_A_Reg
            CurrentAxisC_AngleDeg = CCDResultTP_In.CurrentAxisC_AngleDeg
            TwoPointInHead_CheLiangLongP13 = CCDResultTP_In.TwoPointInHead_CheLiangLongP13
            TwoPointInHead_CheLiangLongP24 = CCDResultTP_In.TwoPointInHead_CheLiangLongP24

        End Sub
    End Class

    ''' <summary>
    ''' Both constructors allocate TablePointInT_Reg before anything else. SetPram and CopyMyself
    ''' copy into the existing object, and the merge methods write its fields directly.
    ''' </summary>
    Public Class CCDResultTable_TwoToOne
        Public TablePointInT_Reg As PtP_PastePointCCD
        Public Table_CheLiangLong13 As Double

        Public Sub SetPram(PointInT_Reg_in As PtP_PastePointCCD, PointPasteTable_CheLiangLong13_in As Double)
            ' Fails if TablePointInT_Reg has been set to Nothing since construction.
            TablePointInT_Reg.CopyMyself(PointInT_Reg_in)
            Table_CheLiangLong13 = PointPasteTable_CheLiangLong13_in
        End Sub

        Public Sub New(ByVal PointInT_Reg_in As PtP_PastePointCCD, ByVal PointPasteTable_CheLiangLong13_in As Double)
            TablePointInT_Reg = New PtP_PastePointCCD
            SetPram(PointInT_Reg_in, PointPasteTable_CheLiangLong13_in)

        End Sub

        Public Sub New()
            TablePointInT_Reg = New PtP_PastePointCCD
        End Sub

        Public Sub CopyMyself(ByVal CCDResultTable_TwoToOne_In As CCDResultTable_TwoToOne)
            TablePointInT_Reg.CopyMyself(CCDResultTable_TwoToOne_In.TablePointInT_Reg)
            Table_CheLiangLong13 = CCDResultTable_TwoToOne_In.Table_CheLiangLong13
        End Sub
    End Class
    ''' <summary>
    ''' Same ownership rule as the two-point table result: the nested point is created once in the
    ''' constructor and then only copied into.
    ''' </summary>
    Public Class CCDResultTable_4ToOne
        Public TablePointInT_Reg As PtP_PastePointCCD
        Public Table_CheLiangLong13 As Double
        Public Table_CheLiangLong24 As Double
        Public Sub SetPram(PointInT_Reg_in As PtP_PastePointCCD, PointPasteTable_CheLiangLong13_in As Double, PointPasteTable_CheLiangLong24_in As Double)
            TablePointInT_Reg.CopyMyself(PointInT_Reg_in)
            Table_CheLiangLong13 = PointPasteTable_CheLiangLong13_in
            Table_CheLiangLong24 = PointPasteTable_CheLiangLong24_in
        End Sub

        Public Sub New(ByVal PointInT_Reg_in As PtP_PastePointCCD, ByVal PointPasteTable_CheLiangLong13_in As Double, ByVal PointPasteTable_CheLiangLong24_in As Double)
            TablePointInT_Reg = New PtP_PastePointCCD
            SetPram(PointInT_Reg_in, PointPasteTable_CheLiangLong13_in, PointPasteTable_CheLiangLong24_in)

        End Sub

        Public Sub New()
            TablePointInT_Reg = New PtP_PastePointCCD
        End Sub
        Public Sub CopyMyself(ByVal CCDResultTable_TwoToOne_In As CCDResultTable_4ToOne)
            TablePointInT_Reg.CopyMyself(CCDResultTable_TwoToOne_In.TablePointInT_Reg)
            Table_CheLiangLong13 = CCDResultTable_TwoToOne_In.Table_CheLiangLong13
            Table_CheLiangLong24 = CCDResultTable_TwoToOne_In.Table_CheLiangLong24

        End Sub
    End Class

    Partial Public Class CCDResultWL_TwoToOne
        ''' <summary>
        ''' Allocated in both constructors, because SetPram and GetOnePointFromTwoPoint_WL write
        ''' into it rather than replacing it.
        ''' </summary>
        Public WLPointInWL_Deg As PastePointWL
        Public WL_CheLiangLong13 As Double

        Public Sub SetPram(PointInWL_Deg_in As PastePointWL, PointPasteWL_CheLiangLong13_in As Double)
            ' Copies the values into the existing WLPointInWL_Deg, so the caller's source object
            ' is not shared with this result.
            WLPointInWL_Deg.CopyMyself(PointInWL_Deg_in)
            WL_CheLiangLong13 = PointPasteWL_CheLiangLong13_in
        End Sub

        Public Sub New(ByVal PointInWL_Deg_in As PastePointWL, ByVal PointPasteWL_CheLiangLong13_in As Double)
            WLPointInWL_Deg = New PastePointWL
            SetPram(PointInWL_Deg_in, PointPasteWL_CheLiangLong13_in)

        End Sub

        Public Sub New()
            WLPointInWL_Deg = New PastePointWL
        End Sub
    End Class

End Module
