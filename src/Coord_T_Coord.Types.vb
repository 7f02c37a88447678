Partial Public Module Coord_T_Coord

    ''' <summary>
    ''' 平面上的一个点(X,Y)
    ''' </summary>
    Public Class Coord_XY
        Public X As Double
        Public Y As Double

        Sub New()
        End Sub

        Sub New(ByVal X_In As Double, ByVal Y_In As Double)
            X = X_In
            Y = Y_In
        End Sub

        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        Public Sub CopyMyselfXY(ByVal Coord_XY_In As Coord_XY)
            ' Copies the coordinates into this existing instance, so later changes to Coord_XY_In
            ' do not affect it; assigning the object itself would make both variables share one
            ' Coord_XY, because Coord_XY is a class.
            X = Coord_XY_In.X
            Y = Coord_XY_In.Y
        End Sub

        ''' <summary>
        ''' 两点间的距离
        ''' </summary>
        Public Shared Function GetLongOfTwoPoint(ByVal P1 As Coord_XY, ByVal P2 As Coord_XY) As Double
            ' Straight-line distance. It is symmetric in P1 and P2 and is zero when the points
            ' coincide. Callers below divide by it, so that zero gives Infinity or NaN rather than
            ' an exception.
            Return Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
        End Function
    End Class

    ''' <summary>
    ''' 平面上的一个点(X,Y)和角度A(度)
    ''' </summary>
    Public Class Coord_XYA
        Public X As Double
        Public Y As Double
        Public A As Double

        Sub New()
        End Sub

        Sub New(ByVal X_In As Double, ByVal Y_In As Double, ByVal A_In As Double)
            X = X_In
            Y = Y_In
            A = A_In
        End Sub

        ''' <summary>
        ''' 当前角度A(度)转成弧度
        ''' </summary>
        Public Function GetReg_FromCurrentDeg() As Double
            ' Treats A as degrees. For example, A = 90 returns π/2.
            Return ChangAngleDegToReg(A)
        End Function
    End Class

    Public Function ChangAngleDegToReg(ByVal AngleDeg As Double) As Double
        Return AngleDeg * Math.PI / 180
    End Function

    Public Function ChangAngleRegToDeg(ByVal AngleReg As Double) As Double
        Return AngleReg * 180 / Math.PI
    End Function

    ''' <summary>
    ''' JustCAD / WithMark 贴附计算的结果
    ''' </summary>
    Public Class MathResultHc
        ''' <summary>
        ''' Every field that holds a point is created with New, so a fresh MathResultHc never holds
        ''' Nothing and its members can be written directly.
        ''' </summary>
        Public CCDPasteAxisCoordToGo As New AxisPastePointToGo      '贴附时要走到的轴坐标和角度
        Public PastePointAfterRepairY0_M As New Coord_XY           '修正后的贴附点(Y0, M系)
        Public PastePointAfterRepairY0Dir_M As New Coord_XY        '修正后的贴附方向点(Y0, M系)
        Public BackSeeAxisCoord As New Coord_XY                    '按回拍类型选出的回拍轴坐标
        Public BackSee_HeadCentorWithRepairAxisCoord As New Coord_XY
        Public BackSee_FpcCentorWithRepairAxisCoord As New Coord_XY
        Public OutBigSmall_TwoMarkCheLiangChuCAD_BiLi As Double     '两Mark测量距离 / CAD距离
        Public OutBigSmall_TwoMarkCheLiangJianCAD_mm As Double      '两Mark测量距离 - CAD距离
        Public OutBigSmall_TwoMarkCheLiangLong_mm As Double         '两Mark测量距离
    End Class

    ''' <summary>
    ''' NG系到OK系: OK = k*R(角度)*NG + (A, B)，R为逆时针旋转
    ''' </summary>
    Public Class HC_TwoCoord_NG_OK
        ''' <summary>
        ''' The defaults sin 0, cos 1, k 1 and A = B = 0 make a fresh instance the identity
        ''' transform, mapping every point to itself until SetNewParam or Root_Of_FunctionWith_k is
        ''' called.
        ''' </summary>
        Private SinAngle As Double = 0, CosAngle As Double = 1, K As Double = 1, A As Double, B As Double

        Sub New()
        End Sub

        Sub New(ByVal Sin_In As Double, ByVal Cos_In As Double, ByVal K_In As Double, ByVal A_In As Double, ByVal B_In As Double)
            SetNewParam(Sin_In, Cos_In, K_In, A_In, B_In)
        End Sub

        Public Sub SetNewParam(ByVal Sin_In As Double, ByVal Cos_In As Double, ByVal K_In As Double, ByVal A_In As Double, ByVal B_In As Double)
            SinAngle = Sin_In
            CosAngle = Cos_In
            K = K_In
            A = A_In
            B = B_In
        End Sub

        ''' <summary>
        ''' 由两对点求sin, cos, k, A, B: 向量NG1->NG2 乘k、转角度后就是 OK1->OK2
        ''' </summary>
        Public Sub Root_Of_FunctionWith_k(ByVal NG_1 As Coord_XY, ByVal OK_1 As Coord_XY, ByVal NG_2 As Coord_XY, ByVal OK_2 As Coord_XY)
            ' Treats vectors d = NG1→NG2 and e = OK1→OK2 as complex numbers with e = k·(cos +
            ' i·sin)·d. Then e·conj(d)/|d|² has real part (dX·eX + dY·eY)/|d|² and imaginary part
            ' (dX·eY − dY·eX)/|d|², and its magnitude is k.
            Dim dX As Double = NG_2.X - NG_1.X, dY As Double = NG_2.Y - NG_1.Y
            Dim eX As Double = OK_2.X - OK_1.X, eY As Double = OK_2.Y - OK_1.Y
            Dim LongNG_Pow2 As Double = dX ^ 2 + dY ^ 2
            ' When NG_1 and NG_2 coincide, LongNG_Pow2 is 0. K, CosAngle and SinAngle then become
            ' NaN or Infinity without any exception being raised.
            K = Math.Sqrt((eX ^ 2 + eY ^ 2) / LongNG_Pow2)
            ' Dividing by K normalises the rotation part, so cos² + sin² = 1 up to rounding.
            ' Example: NG1 (0,0), NG2 (1,0), OK1 (5,5), OK2 (5,7) gives K = 2, Cos = 0 and Sin =
            ' 1, which is 90°.
            CosAngle = (dX * eX + dY * eY) / LongNG_Pow2 / K
            SinAngle = (dX * eY - dY * eX) / LongNG_Pow2 / K
            ' A and B are chosen so that NG_1 maps exactly onto OK_1. In the example, A = 5 − 2·0
            ' = 5 and B = 5, and NG2 then maps to (2·0 + 5, 2·1 + 5) = (5,7).
            A = OK_1.X - K * (CosAngle * NG_1.X - SinAngle * NG_1.Y)
            B = OK_1.Y - K * (SinAngle * NG_1.X + CosAngle * NG_1.Y)
        End Sub

        Public Function Get_SinAngle() As Double
            Return SinAngle
        End Function
        Public Function Get_CosAngle() As Double
            Return CosAngle
        End Function
        Public Function Get_K() As Double
            Return K
        End Function
        Public Function Get_Angle_Deg() As Double
            ' Math.Atan2 keeps the result in (−180, 180] degrees and uses the signs of both values
            ' to pick the correct quadrant.
            Return ChangAngleRegToDeg(GetAngleFrom_SinCos_Reg(SinAngle, CosAngle))
        End Function
        ''' <summary>
        ''' |sin^2 + cos^2 - 1|，接近0说明解得的sin, cos可用
        ''' </summary>
        Public Function GetEorrIsOk() As Double
            ' After Root_Of_FunctionWith_k this is 0 up to rounding when the input is
            ' non-degenerate. After SetNewParam it checks the supplied sin and cos values; NaN
            ' parameters give NaN here.
            Return Math.Abs(SinAngle ^ 2 + CosAngle ^ 2 - 1)
        End Function

        Public Function GetPoit_NGToOKWithK_WithoutAB(ByVal Point_NG As Coord_XY) As Coord_XY
            ' Applies only scaling and rotation, so it is suited to offsets and direction vectors,
            ' where the translation must not be added.
            Return New Coord_XY(K * (CosAngle * Point_NG.X - SinAngle * Point_NG.Y), K * (SinAngle * Point_NG.X + CosAngle * Point_NG.Y))
        End Function
        ''' <summary>
        ''' 只转角度再加(A, B)，不乘k
        ''' </summary>
        Public Function GetPoit_NGToOK_WithAB(ByVal Point_NG As Coord_XY) As Coord_XY
            ' Agrees with the full OK = k·R·NG + (A, B) model only when K = 1.
            Return New Coord_XY(CosAngle * Point_NG.X - SinAngle * Point_NG.Y + A, SinAngle * Point_NG.X + CosAngle * Point_NG.Y + B)
        End Function
        Public Function GetPoit_OKToNGWithK_WithoutAB(ByVal Point_OK As Coord_XY) As Coord_XY
            ' The inverse of GetPoit_NGToOKWithK_WithoutAB: it multiplies by R(−angle), which
            ' relies on sin² + cos² = 1, and then divides by K. K = 0 gives Infinity or NaN.
            Return New Coord_XY((CosAngle * Point_OK.X + SinAngle * Point_OK.Y) / K, (CosAngle * Point_OK.Y - SinAngle * Point_OK.X) / K)
        End Function
        Public Function GetPoit_OKToNGWithK_WithAB(ByVal Point_OK As Coord_XY) As Coord_XY
            ' The translation must be removed before undoing the rotation and scaling, because the
            ' forward mapping adds (A, B) last.
            Return GetPoit_OKToNGWithK_WithoutAB(New Coord_XY(Point_OK.X - A, Point_OK.Y - B))
        End Function

        ''' <summary>
        ''' NG中的点和角度(弧度)变成OK中的点和方向点
        ''' </summary>
        Public Sub GetPointAngleNG_To_PointPointOK_WithK_WithoutAB(ByVal Point_NG As Coord_XY, ByVal Angle_NG_Reg As Double, ByRef Point_OK As Coord_XY, ByRef DirPoint_OK As Coord_XY)
            Dim DirPoint_NG As New Coord_XY
            ' Builds a direction point one unit along the angle. Both points are mapped without
            ' (A, B), so the OK direction point lies K units from Point_OK, turned by the
            ' transform's angle.
            PointAngle_ToPointPoint(Point_NG, Angle_NG_Reg, DirPoint_NG)
            Point_OK = GetPoit_NGToOKWithK_WithoutAB(Point_NG)
            DirPoint_OK = GetPoit_NGToOKWithK_WithoutAB(DirPoint_NG)
        End Sub
        Public Sub GetPointAngleOK_To_PointPointNG_WithK_WithoutAB(ByVal Point_OK As Coord_XY, ByVal Angle_OK_Reg As Double, ByRef Point_NG As Coord_XY, ByRef DirPoint_NG As Coord_XY)
            Dim DirPoint_OK As New Coord_XY
            ' Mirror of the NG→OK version: the direction point is taken one unit out in OK and
            ' ends up 1/K units away in NG.
            PointAngle_ToPointPoint(Point_OK, Angle_OK_Reg, DirPoint_OK)
            Point_NG = GetPoit_OKToNGWithK_WithoutAB(Point_OK)
            DirPoint_NG = GetPoit_OKToNGWithK_WithoutAB(DirPoint_OK)
        End Sub
    End Class

    ''' <summary>
    ''' M(机械)系和上相机T系只差平移。(A, B)是轴在(0, 0)时上相机中心在M中的位置；
    ''' X轴带相机走+X，Y轴带平台走+Y，T的Y和M的Y反向: M_Y0 = (A + 轴X + T.X, B - 轴Y - T.Y)
    ''' </summary>
    Public Class HC_TwoCoord_Stop_Run
        ''' <summary>
        ''' Both values stay 0 until SetNewParam or Root_Of_Function sets them.
        ''' </summary>
        Private A, B As Double

        Sub New()
        End Sub

        Public Sub SetNewParam(ByVal A_In As Double, ByVal B_In As Double)
            A = A_In
            B = B_In
        End Sub

        ''' <summary>
        ''' 已知点在M(Y0)中的坐标、它在T中的坐标和拍照时的轴坐标，求A, B
        ''' </summary>
        Public Sub Root_Of_Function(ByVal Point_InM As Coord_XY, ByVal Point_InT As Coord_XY, ByVal AxisCoord As Coord_XY)
            ' Solves M.X = A + axisX + T.X and M.Y = B − axisY − T.Y for A and B. Example: M
            ' (100,50), T (2,3) and axis (10,20) give A = 88 and B = 73.
            A = Point_InM.X - AxisCoord.X - Point_InT.X
            B = Point_InM.Y + AxisCoord.Y + Point_InT.Y
        End Sub

        Public Function Get_A() As Double
            Return A
        End Function
        Public Function Get_B() As Double
            Return B
        End Function

        ''' <summary>
        ''' M中的点，轴在RunAxisCoord时在T中的坐标
        ''' </summary>
        Public Function GetPoit_StopToRun_OnlyAB(ByVal Point_InM As Coord_XY, ByVal RunAxisCoord As Coord_XY) As Coord_XY
            ' Inverts the same relation for a different axis position. With the values above, M
            ' (100,50) at axis (10,20) gives back T (2,3).
            Return New Coord_XY(Point_InM.X - A - RunAxisCoord.X, B - RunAxisCoord.Y - Point_InM.Y)
        End Function
    End Class

    ''' <summary>
    ''' 一个坐标系内绕中心旋转
    ''' </summary>
    Public Class HC_OneCoordChang
        ''' <summary>
        ''' 点绕Center逆时针转Angle_Reg(弧度)后的坐标
        ''' </summary>
        Public Function Get_After_Coord(ByVal Point As Coord_XY, ByVal Angle_Reg As Double, ByVal Center As Coord_XY) As Coord_XY
            ' Standard rotation about Center using offsets from the center. Rotating (1,0) about
            ' (0,0) by π/2 gives approximately (0,1), with a cosine rounding error of about 6e-17.
            Dim dX As Double = Point.X - Center.X, dY As Double = Point.Y - Center.Y
            Return New Coord_XY(Center.X + dX * Math.Cos(Angle_Reg) - dY * Math.Sin(Angle_Reg), Center.Y + dX * Math.Sin(Angle_Reg) + dY * Math.Cos(Angle_Reg))
        End Function
    End Class

    ''' <summary>
    ''' 上相机T中的点(轴在CurrentAxisCoord)变到M中，平台Y为Tabl_AxisY(0即Y0点)
    ''' </summary>
    Public Sub ChangCoordT_to_M_Y0(ByVal ChangCoord_M_T As HC_TwoCoord_Stop_Run, ByVal CurrentAxisCoord As Coord_XY, ByVal Point_InT As Coord_XY, ByVal Tabl_AxisY As Double, ByRef Out_Point_M As Coord_XY)
        ' Applies M = (A + axisX + T.X, B − axisY − T.Y). Tabl_AxisY is then added to Y, so
        ' passing 0 yields the point at the platform's Y0 position.
        Out_Point_M = New Coord_XY(ChangCoord_M_T.Get_A + CurrentAxisCoord.X + Point_InT.X, ChangCoord_M_T.Get_B - CurrentAxisCoord.Y - Point_InT.Y + Tabl_AxisY)
    End Sub

    ''' <summary>
    ''' Tno中的点先经ChangCoord_Tno_T(不加AB)变到T，再变到M
    ''' </summary>
    Public Sub ChangCoordTno_M_Y0(ByVal ChangCoord_Tno_T As HC_TwoCoord_NG_OK, ByVal ChangCoord_M_T As HC_TwoCoord_Stop_Run, ByVal CurrentAxisCoord As Coord_XY, ByVal Point_InTno As Coord_XY, ByVal Tabl_AxisY As Double, ByRef Out_Point_M As Coord_XY)
        ' The Tno point is scaled and rotated but not translated, so the Tno origin coincides with
        ' the T origin before the T→M step.
        ChangCoordT_to_M_Y0(ChangCoord_M_T, CurrentAxisCoord, ChangCoord_Tno_T.GetPoit_NGToOKWithK_WithoutAB(Point_InTno), Tabl_AxisY, Out_Point_M)
    End Sub

    ''' <summary>
    ''' 上相机中心看到M中Y0点PointY0_M时的轴坐标(ChangCoordT_to_M_Y0在T=(0,0)时反过来)
    ''' </summary>
    Public Function GetBackSeeCoord(ByVal PointY0_M As Coord_XY, ByVal M_T_AB As Coord_XY) As Coord_XY
        ' M_T_AB carries (A, B) in its X and Y. Setting T = (0,0) and Tabl_AxisY = 0 in
        ' ChangCoordT_to_M_Y0 gives axisX = M.X − A and axisY = B − M.Y.
        Return New Coord_XY(PointY0_M.X - M_T_AB.X, M_T_AB.Y - PointY0_M.Y)
    End Function

    ''' <summary>
    ''' 相机看第一个Mark时的轴坐标 + 图纸上的偏移 = 看任意点的轴坐标(图纸与M同向，Y轴走平台，所以Y反向)
    ''' </summary>
    Public Function GetMarkAxisCoord(ByVal M1MachineAxisCoord As Coord_XY, ByVal M1_WL_Point As Coord_XY, ByVal AnyPointWL_IN As Coord_XY) As Coord_XY
        ' Example: axis at Mark1 (10,20), Mark1 on the drawing (0,0), target (5,3) gives (15,17).
        ' The Y drawing offset is subtracted because the axis moves the platform.
        Return New Coord_XY(M1MachineAxisCoord.X + AnyPointWL_IN.X - M1_WL_Point.X, M1MachineAxisCoord.Y - (AnyPointWL_IN.Y - M1_WL_Point.Y))
    End Function

    ''' <summary>
    ''' 两Mark(图纸WL和M中)定出 WL->M 的比例、旋转、平移，把贴附点和它的角度(弧度)变到M中；
    ''' 同时给出 测量距离/CAD距离、测量距离-CAD距离、测量距离
    ''' </summary>
    Public Sub GetPastPointLive_M(ByVal Mark1_M As Coord_XY, ByVal Mark2_M As Coord_XY, ByVal Mark1_WL As Coord_XY, ByVal Mark2_WL As Coord_XY,
                                  ByVal PastePoint_WL As Coord_XY, ByVal PastePoint_WL_Angle_Reg As Double, ByVal Tabl_AxisY As Double,
                                  ByRef OutPastePoint_M As Coord_XY, ByRef OutPastePointDir_M As Coord_XY,
                                  ByRef OutBigSmall_Bili As Double, ByRef OutBigSmall_mm As Double, ByRef OutBigSmall_Long As Double)
        Dim WL_To_M As New HC_TwoCoord_NG_OK
        ' Mark1 is used as the origin of both frames, so only the scale and rotation part of
        ' WL_To_M is needed. Mark1_M is added back afterwards in place of (A, B).
        WL_To_M.Root_Of_FunctionWith_k(Mark1_WL, Mark1_M, Mark2_WL, Mark2_M)
        Dim Point_M As Coord_XY = Nothing, DirPoint_M As Coord_XY = Nothing
        ' The paste point is passed as an offset from Mark1_WL; its angle becomes a direction
        ' point in M that is K units away.
        WL_To_M.GetPointAngleNG_To_PointPointOK_WithK_WithoutAB(New Coord_XY(PastePoint_WL.X - Mark1_WL.X, PastePoint_WL.Y - Mark1_WL.Y), PastePoint_WL_Angle_Reg, Point_M, DirPoint_M)
        ' Tabl_AxisY is added to the Y of both the point and its direction point, which keeps the
        ' direction unchanged.
        OutPastePoint_M = New Coord_XY(Mark1_M.X + Point_M.X, Mark1_M.Y + Point_M.Y + Tabl_AxisY)
        OutPastePointDir_M = New Coord_XY(Mark1_M.X + DirPoint_M.X, Mark1_M.Y + DirPoint_M.Y + Tabl_AxisY)
        Dim LongCad As Double = Coord_XY.GetLongOfTwoPoint(Mark1_WL, Mark2_WL)
        OutBigSmall_Long = Coord_XY.GetLongOfTwoPoint(Mark1_M, Mark2_M)
        ' LongCad is 0 when the two drawing marks coincide, which makes the ratio Infinity or NaN.
        ' Example: measured 100.02 against CAD 100 gives a ratio of 1.0002 and a difference of
        ' 0.02.
        OutBigSmall_Bili = OutBigSmall_Long / LongCad
        OutBigSmall_mm = OutBigSmall_Long - LongCad
    End Sub

    ''' <summary>
    ''' 点和角度(弧度)变成点和方向点(离点1个单位)
    ''' </summary>
    Public Sub PointAngle_ToPointPoint(ByVal Point As Coord_XY, ByVal Angle_Reg As Double, ByRef DirPoint As Coord_XY)
        ' The unit offset makes the direction point's distance from Point carry no meaning beyond
        ' the direction itself.
        DirPoint = New Coord_XY(Point.X + Math.Cos(Angle_Reg), Point.Y + Math.Sin(Angle_Reg))
    End Sub

    ''' <summary>
    ''' 点和方向点变成点和角度: A为Point->DirPoint的方向(度)
    ''' </summary>
    Public Sub PointPoint_ToPointAngle(ByVal Point As Coord_XY, ByVal DirPoint As Coord_XY, ByRef PointAngle_Deg As Coord_XYA)
        ' Math.Atan2 gives a result in (−180, 180] degrees. Coinciding points give Atan2(0, 0) =
        ' 0.
        PointAngle_Deg = New Coord_XYA(Point.X, Point.Y, ChangAngleRegToDeg(Math.Atan2(DirPoint.Y - Point.Y, DirPoint.X - Point.X)))
    End Sub

    ''' <summary>
    ''' 方向点移到离点1个单位处(方向不变)
    ''' </summary>
    Public Sub GetDirPoint_InOne(ByVal Point As Coord_XY, ByVal DirPoint As Coord_XY, ByRef DirPoint_InOne As Coord_XY)
        Dim L As Double = Coord_XY.GetLongOfTwoPoint(Point, DirPoint)
        ' Coinciding points make L = 0, so both coordinates become NaN.
        DirPoint_InOne = New Coord_XY(Point.X + (DirPoint.X - Point.X) / L, Point.Y + (DirPoint.Y - Point.Y) / L)
    End Sub

    Public Function GetAngleFrom_SinCos_Reg(ByVal SinAngle As Double, ByVal CosAngle As Double) As Double
        ' Sin is passed as the y argument and Cos as the x argument. Any positive common factor of
        ' the two does not change the angle.
        Return Math.Atan2(SinAngle, CosAngle)
    End Function

    ''' <summary>
    ''' 六点最小二乘拟合圆，返回圆心
    ''' </summary>
    Public Function GetCenterOfCircle(ByVal P0 As Coord_XY, ByVal P1 As Coord_XY, ByVal P2 As Coord_XY, ByVal P3 As Coord_XY, ByVal P4 As Coord_XY, ByVal P5 As Coord_XY) As Coord_XY
        Dim Ps() As Coord_XY = {P0, P1, P2, P3, P4, P5}
        ' Centering the points on their mean keeps the sums small, which improves numerical
        ' accuracy for coordinates far from the origin.
        Dim CX As Double = Ps.Average(Function(p) p.X), CY As Double = Ps.Average(Function(p) p.Y)
        Dim Suu, Suv, Svv, Su3, Sv3 As Double
        For Each p As Coord_XY In Ps
            Dim u As Double = p.X - CX, v As Double = p.Y - CY
            Suu += u * u : Suv += u * v : Svv += v * v
            ' These sums form the normal equations Suu·uc + Suv·vc = Su3/2 and Suv·uc + Svv·vc =
            ' Sv3/2 for the center offset (uc, vc).
            Su3 += u * (u * u + v * v) : Sv3 += v * (u * u + v * v)
        Next
        ' This is the Cramer's-rule determinant. It is 0 when all six points lie on one line, and
        ' the center then becomes Infinity or NaN.
        Dim D As Double = 2 * (Suu * Svv - Suv * Suv)
        ' Example: six points at 60° steps on a unit circle around (3,4) have mean (3,4) and Su3 =
        ' Sv3 = 0, so the result is (3,4).
        Return New Coord_XY(CX + (Su3 * Svv - Sv3 * Suv) / D, CY + (Sv3 * Suu - Su3 * Suv) / D)
    End Function

    ''' <summary>
    ''' 吸头在触发X处的触发点和方向点，转到贴附点和方向: 先绕吸头中心转角度，再走X轴(吸头带料走+X)和Y轴(平台带贴附点走+Y)。
    ''' 输出轴坐标(X, 平台Y)和要转的角度(度，相对)
    ''' </summary>
    Public Sub GetMachineAxisXYA_Out(ByVal TrigPoint_M As Coord_XY, ByVal TrigPointDir_M As Coord_XY, ByVal UpTrigMachinePositino_X As Double, ByVal UpSuctionTrigPositinoCenterInM As Coord_XY,
                                     ByVal PastePointY0_M As Coord_XY, ByVal PastePointY0Dir_M As Coord_XY,
                                     ByRef MachineAxisToGoPosition As Coord_XY, ByRef MachineAxisToGoAngle_Deg As Double)
        Dim Trig_A As New Coord_XYA, Paste_A As New Coord_XYA
        PointPoint_ToPointAngle(TrigPoint_M, TrigPointDir_M, Trig_A)
        PointPoint_ToPointAngle(PastePointY0_M, PastePointY0Dir_M, Paste_A)
        ' Only the relative turn is needed. It is normalised to (−180, 180]; for example, paste
        ' 170° and trigger −170° give 340, which becomes −20.
        Dim Angle_Deg As Double = Paste_A.A - Trig_A.A
        If Angle_Deg > 180 Then Angle_Deg -= 360
        If Angle_Deg <= -180 Then Angle_Deg += 360
        ' The trigger point is turned about the suction center first, so the translation that
        ' follows uses its position after rotation.
        Dim TrigAfterRotate As Coord_XY = New HC_OneCoordChang().Get_After_Coord(TrigPoint_M, ChangAngleDegToReg(Angle_Deg), UpSuctionTrigPositinoCenterInM)
        ' X adds the remaining X gap to the trigger X position, and Y is how far the platform must
        ' carry the Y0 paste point. Example: rotated (50,30), paste (80,10) and trigger X 100 give
        ' (130, 20).
        MachineAxisToGoPosition = New Coord_XY(UpTrigMachinePositino_X + PastePointY0_M.X - TrigAfterRotate.X, TrigAfterRotate.Y - PastePointY0_M.Y)
        MachineAxisToGoAngle_Deg = Angle_Deg
    End Sub

    ''' <summary>
    ''' 四点合一: 点为四点的中心，角度(弧度)为 P1->P3 与 P2->P4 两向量之和的方向，另给出P1P3、P2P4的长度
    ''' </summary>
    Public Sub Get4pResultInOneCoordSys(ByVal P1 As Coord_XY, ByVal P2 As Coord_XY, ByVal P3 As Coord_XY, ByVal P4 As Coord_XY, ByRef OutPoint As CCDResultTP_4ToOne, ByVal AngleType As P4toOneAngleType)
        ' Summing the two diagonal vectors averages their directions. Example: the square (0,0),
        ' (1,0), (1,1), (0,1) gives (0,2), so the angle is π/2 and both lengths are √2.
        OutPoint = New CCDResultTP_4ToOne((P1.X + P2.X + P3.X + P4.X) / 4, (P1.Y + P2.Y + P3.Y + P4.Y) / 4,
                                          Math.Atan2(P3.Y - P1.Y + P4.Y - P2.Y, P3.X - P1.X + P4.X - P2.X), 0,
                                          Coord_XY.GetLongOfTwoPoint(P1, P3), Coord_XY.GetLongOfTwoPoint(P2, P4))
    End Sub

End Module
