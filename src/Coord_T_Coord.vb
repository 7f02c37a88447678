' Calibrates a two-camera machine and converts readings between its camera, table and machine
' coordinate systems. Pairs of stored points feed a solver whose sine, cosine, K, error and angle
' results are handed back through ByRef outputs. Mark readings go through the class's conversion
' objects, either to compare a measured mark spacing with the drawing spacing or to express a mark
' with its angle in another system. A laser reference point is computed and kept as A and B, and
' feeder points given relative to S1 are then turned into pick, feed, trigger and hand-table axis
' targets. Each 3Root call needs both of its point pairs stored first, and the six circle points
' are held in one Shared array.
Imports System.Windows.Forms
Imports FXPLC.HCMessageBoxFormModule
Imports System.Math

Partial Public Module Coord_T_Coord

    '直角座标系R(图纸系)和M(机械系)的夹角a

    'M(Machine)系和T(Table)系，XY轴對應關係【3個】


    Partial Public Class HC_MachineSystemTwoCCD

        '********************第一步需要调用的:求出直角ccd0_1坐标系，与X轴的夹角。
        '1.1----上下拍照旋转角度参数计算(DownCCD_01angles   +  UpCCD_01angles 各调用一次
        '1.2----上下拍照的两个图说明：是同一个点，对应的两个不同坐标系的实现（TNo和M系，X方向的比例参数和平移参数）。

        ' Q --- 机械坐标系
        ' T --- CCD相机坐标（像素系）

        ' 一、两点间的距离和角度

        ' 二、XY轴互换的常量c
        '     XY平面上的点相反X值为a .相反y值为b,平移变量为c （c可以为0，也可能不为0，需要自己计算），
        '     还可能 X&Y互换，X链接Y，Y连接X，设y链接x的变量为1,否则为0

#Region "--------------------ChangCoord1_T_Coord.Coord_XY_m_m_m_old-------上下活动拍照CCD结果，变成旧的M坐标中！ "

        ''调用场景：第一次XY机械转动到■(点1)位置------拍照保存，      第2次客到■(点)位置------拍照保存
        Public Sub DownCCD_3Root(ByRef SinAngle As Double, ByRef CosAngel As Double, ByRef Kvalue As Double, ByRef EorrValue As Double, ByRef Angle_Deg As Double)
            ' Both point pairs must have been stored by DownCCD_1SetPram1 and DownCCD_2SetPram2
            ' first. If either pair is incomplete, a message is shown and the method returns with
            ' all five ByRef outputs left as the caller passed them.
            If DownCCD_Old_1 Is Nothing Or DownCCD_Axis_now1 Is Nothing Then
                MessageBox.Show("下相机拍照第1参数数据不设置，请先调用DownCCD_1SetPram1 函数设置参数！")
                Exit Sub
            End If
            If DownCCD_Old_2 Is Nothing Or DownCCD_Axis_now2 Is Nothing Then
                MessageBox.Show("下相机拍照第2参数数据不设置，请先调用DownCCD_2SetPram2 函数设置参数！")
                Exit Sub
            End If
            ' A new HC_TwoCoord_NG_OK is made on each call. The four points go in as old 1, axis
            ' 1, old 2, axis 2, and the five results are read back only after
            ' Root_Of_FunctionWith_k has run.
            Dim Down3Root As New HC_TwoCoord_NG_OK
            Down3Root.Root_Of_FunctionWith_k(DownCCD_Old_1, DownCCD_Axis_now1, DownCCD_Old_2, DownCCD_Axis_now2)
            SinAngle = Down3Root.Get_SinAngle
            CosAngel = Down3Root.Get_CosAngle
            Kvalue = Down3Root.Get_K
            EorrValue = Down3Root.GetEorrIsOk
            Angle_Deg = Down3Root.Get_Angle_Deg
        End Sub

#End Region


#Region "--------------------ChangCoord_Tno_T.Coord_XY-----下CCD拍出东西，求到T坐标系下的矩阵关系 "

        '【work】 【下相机拍照时】我把三角板的一条边转到mark0_1平行的方向的时候，当前的机械的坐标和图形在图纸系下的坐标关系
        Private DownCCD_Old_1 As Coord_XY           ' Old机械坐标点1，，（机械走到到，然后拍照）
        Private DownCCD_Axis_now1 As Coord_XY        ' ccd当前点坐标1（机械走到的位置，拍摄后的位置）
        Private DownCCD_Old_2 As Coord_XY           ' Old机械坐标点2，，（机械走到到，然后拍照）
        Private DownCCD_Axis_now2 As Coord_XY        ' ccd当前点坐标2（机械走到的位置，拍摄后的位置）

        ' The down camera stands still and sees the head carry the part, so its axis readings
        ' are kept as given (the up camera moves itself and negates them).
        Public Sub DownCCD_1SetPram1(ByVal DownCCD_Old_1in As Coord_XY, ByVal DownCCD_Axis_now1in As Coord_XY)
            ' The points are stored as the caller's own objects, not copies, so changing a passed
            ' object after this call changes what DownCCD_3Root works on.
            DownCCD_Old_1 = DownCCD_Old_1in
            DownCCD_Axis_now1 = DownCCD_Axis_now1in
        End Sub
        Public Sub DownCCD_2SetPram2(ByVal DownCCD_Old_2in As Coord_XY, ByVal DownCCD_Axis_now2in As Coord_XY)
            DownCCD_Old_2 = DownCCD_Old_2in
            DownCCD_Axis_now2 = DownCCD_Axis_now2in
        End Sub
#End Region

#Region "--------------------ChangCoord_T_M-----把M坐标下到点转换到T(CcdNow)坐标下 "

        '【work】 【下上相机拍照时】它里面的ChangCoord_M_T(实现左边的的Q点，有M系变到T系)

        '【函数】：再用已计算好的系数和第3个点的【Ccd坐标】求【一个点的Y0值】 ---> 得到Y0值
        Public Sub GetCoordChang_UpCCD(ByVal MarkInCCDTno As Coord_XY, ByVal CurrentAxisCoord As Coord_XY, ByRef Coord_M_Y0 As Coord_XY)
            ' The module routine receives the axis reading before the CCD reading, the reverse of
            ' this method's parameter order. It is given both ChangCoord_Tno_T and ChangCoord_M_T,
            ' and the same fixed 0 as its fifth argument that GetTwoMarkLongEorr_AbsMM_Tno uses.
            Call Coord_T_Coord.ChangCoordTno_M_Y0(ChangCoord_Tno_T, ChangCoord_M_T, CurrentAxisCoord, MarkInCCDTno, 0, Coord_M_Y0)
        End Sub

        ''' <summary>
        ''' The input's angle A is passed to ChangCoord_Tno_T separately from its X and Y. The call
        ''' returns two points, and PointPoint_ToPointAngle folds them back into one point with an
        ''' angle in Coord_T_Deg.
        ''' </summary>
        Public Sub GetCoordChang_UpCCD_TnoToT(ByVal MarkInCCDTno_Reg As Coord_XYA, ByRef Coord_T_Deg As Coord_XYA)
            Dim Coord_T_XY As New Coord_XY
            Dim Coord_Tno_XY As New Coord_XY
            Me.ChangCoord_Tno_T.GetPointAngleNG_To_PointPointOK_WithK_WithoutAB(New Coord_XY(MarkInCCDTno_Reg.X, MarkInCCDTno_Reg.Y), MarkInCCDTno_Reg.A, Coord_T_XY, Coord_Tno_XY)
            PointPoint_ToPointAngle(Coord_T_XY, Coord_Tno_XY, Coord_T_Deg)
        End Sub

        ''' <summary>
        ''' Same split and recombination as GetCoordChang_UpCCD_TnoToT, but it calls the OK-to-NG
        ''' method of ChangCoord_Tno_T instead of the NG-to-OK one.
        ''' </summary>
        Public Sub GetCoordChang_UpCCD_TToTno(ByVal MarkInCCD_T_Reg As Coord_XYA, ByRef Coord_Tno_Deg As Coord_XYA)
            Dim Coord_T_XY As New Coord_XY
            Dim Coord_Tno_XY As New Coord_XY
            Me.ChangCoord_Tno_T.GetPointAngleOK_To_PointPointNG_WithK_WithoutAB(New Coord_XY(MarkInCCD_T_Reg.X, MarkInCCD_T_Reg.Y), MarkInCCD_T_Reg.A, Coord_T_XY, Coord_Tno_XY)
            PointPoint_ToPointAngle(Coord_T_XY, Coord_Tno_XY, Coord_Tno_Deg)
        End Sub

        ''' <summary>
        ''' Same pattern as the two methods above, but the conversion object is ChangCoord_Old_M
        ''' rather than ChangCoord_Tno_T.
        ''' </summary>
        Public Sub GetCoordChang_DownCCD(ByVal ccdUpResult_Old_Reg As Coord_XYA, ByRef Coord_M_Deg As Coord_XYA)
            Dim Coord_M_XY As New Coord_XY
            Dim Coord_Old_XY As New Coord_XY
            Me.ChangCoord_Old_M.GetPointAngleNG_To_PointPointOK_WithK_WithoutAB(New Coord_XY(ccdUpResult_Old_Reg.X, ccdUpResult_Old_Reg.Y), ccdUpResult_Old_Reg.A, Coord_M_XY, Coord_Old_XY)
            PointPoint_ToPointAngle(Coord_M_XY, Coord_Old_XY, Coord_M_Deg)
        End Sub

#End Region

#Region "【三个变量】：：：：：：从Old中心，ccd都1拍了，和ccd2拍了，和第2次的新ccd,求到客到第三个点下的数字关系"
        '调用场景：第一次XY机械转动到■(点1)位置------拍照保存，      第2次客到■(点)位置（旋转后的点Tu_2）------拍照保存
        Public Sub UpCCD_1SetPram1(ByVal Up_Tno_1in As Coord_XY, ByVal Up_Axis_now1in As Coord_XY)
            ' The Tno point is kept as the caller's object. The axis reading is copied into a new
            ' Coord_XY with both signs flipped, so an axis reading of (12.5, -3) is stored as
            ' (-12.5, 3) and the caller's axis object is left unchanged.
            Up_Tno_1 = Up_Tno_1in
            Up_Axis_now1 = New Coord_XY
            Up_Axis_now1.X = -Up_Axis_now1in.X
            Up_Axis_now1.Y = -Up_Axis_now1in.Y
        End Sub
        Public Sub UpCCD_2SetPram2(ByVal Up_Tno_2in As Coord_XY, ByVal Up_Axis_now2in As Coord_XY)
            Up_Tno_2 = Up_Tno_2in
            Up_Axis_now2 = New Coord_XY
            Up_Axis_now2.X = -Up_Axis_now2in.X
            Up_Axis_now2.Y = -Up_Axis_now2in.Y
        End Sub
        ''' <summary>
        ''' Same flow as DownCCD_3Root, but on the up-camera pair, whose axis readings were already
        ''' negated by the set methods. An incomplete pair shows a message and leaves every output
        ''' untouched.
        ''' </summary>
        Public Sub UpCCD_3Root(ByRef SinAngle As Double, ByRef CosAngel As Double, ByRef Kvalue As Double, ByRef EorrValue As Double, ByRef Angle_Deg As Double)
            If Up_Tno_1 Is Nothing Or Up_Axis_now1 Is Nothing Then
                MessageBox.Show("上相机拍照第1参数数据不设置，请先调用Up_1SetPram1 函数设置参数！")
                Exit Sub
            End If
            If Up_Tno_2 Is Nothing Or Up_Axis_now2 Is Nothing Then
                MessageBox.Show("上相机拍照第2参数数据不设置，请先调用Up_2SetPram2 函数设置参数！")
                Exit Sub
            End If
            Dim Up3Root As New HC_TwoCoord_NG_OK
            Up3Root.Root_Of_FunctionWith_k(Up_Tno_1, Up_Axis_now1, Up_Tno_2, Up_Axis_now2)
            SinAngle = Up3Root.Get_SinAngle
            CosAngel = Up3Root.Get_CosAngle
            Kvalue = Up3Root.Get_K
            EorrValue = Up3Root.GetEorrIsOk
            Angle_Deg = Up3Root.Get_Angle_Deg
        End Sub

        ''' <summary>
        ''' In the shown code these four fields are set only by UpCCD_1SetPram1 and UpCCD_2SetPram2,
        ''' so the two axis fields always hold new, negated copies.
        ''' </summary>
        Private Up_Tno_1 As Coord_XY            ' Old机械坐标点1，，（机械走到到，然后拍照）
        Private Up_Axis_now1 As Coord_XY        ' ccd当前点坐标1（机械走到的位置，拍摄后的位置）
        Private Up_Tno_2 As Coord_XY            ' Old机械坐标点2，，（机械走到到，然后拍照）
        Private Up_Axis_now2 As Coord_XY        ' ccd当前点坐标2（机械走到的位置，拍摄后的位置）

#End Region


#Region "-------ChangCoordT_to_M_Y0_Tu------求到A,B偏移量-----共同的附加量"

        ''' <summary>
        ''' The solver takes the M point, then the T point, then the axis reading, which differs
        ''' from this function's parameter order. Its A and B results come back packed as X and Y of
        ''' a new Coord_XY.
        ''' </summary>
        Public Function GetM_T_ChangAB(ByVal KnowPoit_InM As Coord_XY, ByVal ccdUpAxisCoord As Coord_XY, ByVal KnowPoit_InT As Coord_XY) As Coord_XY
            Dim HC_TwoT As New HC_TwoCoord_Stop_Run
            HC_TwoT.Root_Of_Function(KnowPoit_InM, KnowPoit_InT, ccdUpAxisCoord)
            GetM_T_ChangAB = New Coord_XY
            GetM_T_ChangAB.X = HC_TwoT.Get_A
            GetM_T_ChangAB.Y = HC_TwoT.Get_B
        End Function
#End Region

#Region "求到圆上的圆心！"
        ''' <summary>
        ''' The upper bound of 5 gives six slots, indices 0 to 5. Being Shared, the slots are common
        ''' to every instance of the class, so points set through one instance are seen by all
        ''' others.
        ''' </summary>
        Private Shared CenterOfCirclePoint(5) As Coord_XY  '作为中间参数用的！

        Public Shared Sub SetCenterOfCirclePoint(ByVal Indext_0_5 As Integer, ByVal CoordPoint As Coord_XY)
            ' An out-of-range index only shows a message: nothing is stored and no exception is
            ' raised. Setting the same index twice keeps the later point.
            If Indext_0_5 < 0 Or Indext_0_5 > 5 Then
                MessageBox.Show("计算圆心的序号只能是：012345 ，你输出的是：" & Indext_0_5)
                Exit Sub
            Else
                CenterOfCirclePoint(Indext_0_5) = CoordPoint
            End If
        End Sub
        ''' <summary>
        ''' On a missing point, the function returns the empty Coord_XY it starts with, not a centre.
        ''' Points stay stored after the call, so a later call reuses them unless they are
        ''' overwritten.
        ''' </summary>
        Public Shared Function GetCenterOfCircle_6Point() As Coord_XY
            GetCenterOfCircle_6Point = New Coord_XY
            ' The slots are checked in index order, and the first empty one ends the function with
            ' a message naming its index.
            For i As Integer = 0 To 5
                If CenterOfCirclePoint(i) Is Nothing Then
                    MessageBox.Show("序号是：" & i & " 的点没有设置，不能计算圆心！")
                    Exit Function
                End If
            Next
            ' The six points go to the module's GetCenterOfCircle in index order 0 to 5, and its
            ' result replaces the empty starting value.
            GetCenterOfCircle_6Point = Coord_T_Coord.GetCenterOfCircle(CenterOfCirclePoint(0), CenterOfCirclePoint(1), CenterOfCirclePoint(2), CenterOfCirclePoint(3), CenterOfCirclePoint(4), _
                                            CenterOfCirclePoint(5))

        End Function
#End Region

        ''' <summary>
        ''' Converts each mark's axis position and CCD reading through ChangCoord_Tno_T and
        ''' ChangCoord_M_T, measures the distance between the two results and compares it with the
        ''' distance between the marks' MarkWL points. For example, converted marks at (0,0) and
        ''' (100.02,0) against reference marks (0,0) and (100,0) give LongM 100.02, LongCad 100,
        ''' ratio 1.0002 and a return value of 0.02.
        ''' </summary>
        Public Function GetTwoMarkLongEorr_AbsMM_Tno(ByVal Mark1CCDPram_Tno As CCDResultMark, ByVal Mark2CCDPram_Tno As CCDResultMark, _
                                                 ByRef OutBigSmall_Value_Bili As Double, ByRef Long_InCAD As Double, _
                                                 ByRef Long_InM As Double) As Double
            Dim Mark1Coord_Tu2 As Coord_XY = New Coord_XY      'tu系 求到mark2 和 mark3在tu2中的坐标
            Dim Mark2Coord_Tu2 As Coord_XY = New Coord_XY     'tu系 求到mark2 和 mark3在tu2中的坐标

            ' Each mark's result is written into its own new Coord_XY, and the axis position is
            ' passed before the CCD reading, as in GetCoordChang_UpCCD.
            Call Coord_T_Coord.ChangCoordTno_M_Y0(Me.ChangCoord_Tno_T, Me.ChangCoord_M_T, New Coord_XY(Mark1CCDPram_Tno.CurrentAxisX, Mark1CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark1CCDPram_Tno.CurrentCCD_X, Mark1CCDPram_Tno.CurrentCCD_Y), 0, Mark1Coord_Tu2)
            Call Coord_T_Coord.ChangCoordTno_M_Y0(Me.ChangCoord_Tno_T, Me.ChangCoord_M_T, New Coord_XY(Mark2CCDPram_Tno.CurrentAxisX, Mark2CCDPram_Tno.CurrentAxisY), New Coord_XY(Mark2CCDPram_Tno.CurrentCCD_X, Mark2CCDPram_Tno.CurrentCCD_Y), 0, Mark2Coord_Tu2)

            ' These variables refer to the same objects as the converted points; no copy is made.
            Dim Me_Mark1Coord_Tu2, Me_Mark2Coord_Tu2 As Coord_XY
            Me_Mark1Coord_Tu2 = Mark1Coord_Tu2
            Me_Mark2Coord_Tu2 = Mark2Coord_Tu2

            Dim My_Mark1CoordWIHLong As Coord_XY = New Coord_XY(Mark1CCDPram_Tno.MarkWL_X, Mark1CCDPram_Tno.MarkWL_Y)
            Dim My_Mark2CoordWIHLong As Coord_XY = New Coord_XY(Mark2CCDPram_Tno.MarkWL_X, Mark2CCDPram_Tno.MarkWL_Y)

            Dim LongM As Double = Sqrt((Me_Mark1Coord_Tu2.X - Me_Mark2Coord_Tu2.X) ^ 2 + (Me_Mark1Coord_Tu2.Y - Me_Mark2Coord_Tu2.Y) ^ 2)
            Dim LongCad As Double = Sqrt((My_Mark1CoordWIHLong.X - My_Mark2CoordWIHLong.X) ^ 2 + (My_Mark1CoordWIHLong.Y - My_Mark2CoordWIHLong.Y) ^ 2)
            ' This check runs before any ByRef output is written. On a zero reference distance,
            ' the caller's ratio and lengths keep their earlier values and the
            ' ApplicationException reaches the caller.
            If LongCad = 0 Then Throw New ApplicationException("两Mark点的距离为0，这样的值不可以作为除数，因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！")
            Dim Long_BiLi As Double = LongM / LongCad
            OutBigSmall_Value_Bili = Long_BiLi
            Long_InCAD = LongCad
            Long_InM = LongM

            ' The returned error has no sign, so a measured 99.98 against 100 also returns 0.02,
            ' while the ratio output still tells the two cases apart.
            Return Abs(LongM - LongCad)
        End Function

        ''' <summary>
        ''' Same measurement as GetTwoMarkLongEorr_AbsMM_Tno, but each reading goes through
        ''' ChangCoordT_to_M_Y0 with ChangCoord_M_T only, with no ChangCoord_Tno_T step.
        ''' </summary>
        Public Function GetTwoMarkLongEorr_AbsMM_T(ByVal Mark1CCDPram_T As CCDResultMark, ByVal Mark2CCDPram_T As CCDResultMark, _
                                                   ByRef OutBigSmall_Value_Bili As Double, ByRef Long_InCAD As Double, _
                                                   ByRef Long_InM As Double) As Double
            Dim Mark1Coord_Tu As Coord_XY = New Coord_XY      'tu系 求到mark2 和 mark3在tu2中的坐标
            Dim Mark2Coord_Tu As Coord_XY = New Coord_XY     'tu系 求到mark2 和 mark3在tu2中的坐标

            Call Coord_T_Coord.ChangCoordT_to_M_Y0(Me.ChangCoord_M_T, New Coord_XY(Mark1CCDPram_T.CurrentAxisX, Mark1CCDPram_T.CurrentAxisY), New Coord_XY(Mark1CCDPram_T.CurrentCCD_X, Mark1CCDPram_T.CurrentCCD_Y), 0, Mark1Coord_Tu)
            Call Coord_T_Coord.ChangCoordT_to_M_Y0(Me.ChangCoord_M_T, New Coord_XY(Mark2CCDPram_T.CurrentAxisX, Mark2CCDPram_T.CurrentAxisY), New Coord_XY(Mark2CCDPram_T.CurrentCCD_X, Mark2CCDPram_T.CurrentCCD_Y), 0, Mark2Coord_Tu)

            Dim Me_Mark1Coord_Tu, Me_Mark2Coord_Tu As Coord_XY
            Me_Mark1Coord_Tu = Mark1Coord_Tu
            Me_Mark2Coord_Tu = Mark2Coord_Tu

            Dim My_Mark1CoordWIHLong As Coord_XY = New Coord_XY(Mark1CCDPram_T.MarkWL_X, Mark1CCDPram_T.MarkWL_Y)
            Dim My_Mark2CoordWIHLong As Coord_XY = New Coord_XY(Mark2CCDPram_T.MarkWL_X, Mark2CCDPram_T.MarkWL_Y)

            Dim LongM As Double = Sqrt((Me_Mark1Coord_Tu.X - Me_Mark2Coord_Tu.X) ^ 2 + (Me_Mark1Coord_Tu.Y - Me_Mark2Coord_Tu.Y) ^ 2)
            Dim LongCad As Double = Sqrt((My_Mark1CoordWIHLong.X - My_Mark2CoordWIHLong.X) ^ 2 + (My_Mark1CoordWIHLong.Y - My_Mark2CoordWIHLong.Y) ^ 2)
            ' As in the Tno version, a zero reference distance throws before any output is
            ' changed.
            If LongCad = 0 Then Throw New ApplicationException("两Mark点的距离为0，这样的值不可以作为除数，因此胀缩比例无法计算！ 程序已经次第2 Mark点自动XY都偏移1！")
            Dim Long_BiLi As Double = LongM / LongCad
            OutBigSmall_Value_Bili = Long_BiLi
            Long_InCAD = LongCad
            Long_InM = LongM

            Return Abs(LongM - LongCad)
        End Function


        ''' <summary>
        ''' Runs RootLaser_EveryPoint with the table point at the origin (0,0) and passes its
        ''' Boolean result straight through.
        ''' </summary>
        Public Function RootLaser(ByVal UpCcdCenterToCogPmaCenter As Coord_XY, ByVal LaserCenterToCogPmaCenter As Coord_XY, ByRef X0_LaserCenterInM_XY__AB_out As Coord_XY) As Boolean
            Dim DisOK As Boolean = RootLaser_EveryPoint(New Coord_XY(0, 0), UpCcdCenterToCogPmaCenter, LaserCenterToCogPmaCenter, X0_LaserCenterInM_XY__AB_out)
            Return DisOK
        End Function
        ''PointTableIn_T --   框架从原点到下切坯边陷器的相机所走的长，只求一下框架上最下面的X的激光点在M机械系中的位置，并存储于a,B下，
        ''UpCcdCenterToCogPmaCenter   上相机图像中心到上相机工作图像中心的距离
        '' LaserCenterToCogPmaCenter  图像中心到相机中心的距离
        ''X0_LaserCenterInM_XY__AB_out ---输出结果
        Public Function RootLaser_EveryPoint(ByVal PointTableIn_T As Coord_XY, ByVal UpCcdCenterToCogPmaCenter As Coord_XY, ByVal LaserCenterToCogPmaCenter As Coord_XY, ByRef X0_LaserCenterInM_XY__AB_out As Coord_XY) As Boolean
            ' Any failure, including a Nothing output object, shows the message and returns False.
            ' X is written before Y, so a failure in between leaves X already changed.
            Try
                Dim CCD_ImageTu2toM_1 As Coord_XY = New Coord_XY
                ' The up-camera offset and the table point, with angle 0, form the paste-point
                ' input. GetPastePointAxisY_EveryTime_T_ToM also receives the offset's Y and
                ' writes the converted point into CCD_ImageTu2toM_1.
                Dim Point6TuRotate_1 As New PtP_PastePointCCD(New Coord_XY(UpCcdCenterToCogPmaCenter.X, UpCcdCenterToCogPmaCenter.Y), New Coord_XYA(PointTableIn_T.X, PointTableIn_T.Y, 0))
                GetPastePointAxisY_EveryTime_T_ToM(Point6TuRotate_1, UpCcdCenterToCogPmaCenter.Y, CCD_ImageTu2toM_1)

                ' The Y shift swaps the up-camera offset for the laser offset. For example, a
                ' converted point (100, 50), an up-camera offset Y of 3 and a laser offset of (2,
                ' 5) give (100, 52), and after the X subtraction below the output is (98, 52).
                Dim LaserCenterT0 As New Coord_XY(CCD_ImageTu2toM_1.X, CCD_ImageTu2toM_1.Y + (-UpCcdCenterToCogPmaCenter.Y + LaserCenterToCogPmaCenter.Y))
                ' Formatting with "0.0000" and parsing back with CDbl rounds to four decimals, so
                ' 98.123456 becomes 98.1235. Both steps use the current culture.
                X0_LaserCenterInM_XY__AB_out.X = CDbl((LaserCenterT0.X - LaserCenterToCogPmaCenter.X).ToString("0.0000"))
                X0_LaserCenterInM_XY__AB_out.Y = CDbl(LaserCenterT0.Y.ToString("0.0000"))
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Works like RootLaser_EveryPoint with the table point fixed at (0,0), but takes separate
        ''' X and Y inputs. It has no Try and no rounding, so exceptions reach the caller and the
        ''' results keep full precision.
        ''' </summary>
        Public Sub RootLaser_EveryPoint_NoSameHight(ByVal LaserOnFD_X As Double, ByVal AxisX_Move As Double, ByVal CvlPasteTable_Y As Double, ByVal CenterToCenter_AxisXccd As Double, ByVal CenterToCenter_AxisY As Double, ByRef X0_LaserCenterInM_XY__AB_out As Coord_XY)
            Dim CCD_ImageTu2toM_1 As Coord_XY = New Coord_XY
            Dim Point6TuRotate_1 As New PtP_PastePointCCD(New Coord_XY(CenterToCenter_AxisXccd, CenterToCenter_AxisY), New Coord_XYA(0, 0, 0))
            GetPastePointAxisY_EveryTime_T_ToM(Point6TuRotate_1, CenterToCenter_AxisY, CCD_ImageTu2toM_1)

            ' Example: a converted point (100, 50) with CenterToCenter_AxisY 3 and CvlPasteTable_Y
            ' 8 becomes (100, 55). AxisX_Move 10 then gives (90, 55), and LaserOnFD_X 2 leaves an
            ' output of (88, 55).
            Dim LaserCenterT0 As New Coord_XY(CCD_ImageTu2toM_1.X, CCD_ImageTu2toM_1.Y + (CvlPasteTable_Y - CenterToCenter_AxisY))

            Dim LaserCenterT02 As New Coord_XY(LaserCenterT0.X - AxisX_Move, LaserCenterT0.Y)

            X0_LaserCenterInM_XY__AB_out.X = LaserCenterT02.X - LaserOnFD_X
            X0_LaserCenterInM_XY__AB_out.Y = LaserCenterT02.Y
        End Sub
        ''' <summary>
        ''' In the shown code, these two values are written only by UpdateLaserValue; RootLaser and
        ''' RootLaser_EveryPoint write only their output argument. GetAbsCoore_From_RelativeBaseS1
        ''' and GetRelativeCoore_From_AbsBaseS1 read them.
        ''' </summary>
        Public X0_LaserCenterInM_X_A, X0_LaserCenterInM_Y_B As Double  '【如果三个激光都没有指到手动台的左边下方，则就不能用三个激光 ，只能用著作相对基准值
        ''' <summary>
        ''' Both this value and UpSuctionTrigPositinoCenterInM_inside are read by
        ''' GetLaserCvlCoord_Inside to place the base point. The Coord_XY must be assigned before
        ''' then, because its X and Y are read directly.
        ''' </summary>
        Public CCD_UpTrigMachinePositino_X_inside As Double
        Public UpSuctionTrigPositinoCenterInM_inside As Coord_XY
        Public Sub UpdateLaserValue(ByVal X0_LaserCenterInM_X__A_in As Double, ByVal X0_LaserCenterInM_Y__B_in As Double)
            X0_LaserCenterInM_X_A = X0_LaserCenterInM_X__A_in
            X0_LaserCenterInM_Y_B = X0_LaserCenterInM_Y__B_in
        End Sub

        ''最低点的Y轴相等高度！
        Public Sub GetLaserCvlCoord_2PointRelative(ByVal Point_J1_Abs As Coord_XY, ByVal Point_S1_Abs As Coord_XY,
                           ByVal Point_S2_RelativeBaseS1_InFeederIs0 As Coord_XY, ByVal Point_M1_RelativeBaseS1_InFeederIs0 As Coord_XY,
                                                   ByVal Point_M2_RelativeBaseS1_InFeederIs0 As Coord_XY, ByVal PoitTableHandS2_Abs As Coord_XY,
                                                   ByVal HeadGerCvlAxisC_Angle_Deg As Double,
                                                   ByVal TrueUseM1M2_FalseUseS1S2_ToMidle As Boolean,
                                                   ByRef Out_GetCvl_Axis_X As Double,
                                                   ByRef Out_BoLiaoStart_Y As Double,
                                                   ByRef Out_BoLiao_Long As Double,
                                                   ByRef Out_TrigM1_Axis_X As Double,
                                                   ByRef Out_TrigM1_Axis_C As Double,
                                                   ByRef Out_TrigM2_Axis_X As Double,
                                                   ByRef Out_TrigM2_Axis_C As Double,
                                                   ByRef Out_HandTable__FdStart As Double,
                                                   ByRef Out_HandTableHeadGet_X As Double,
                                                   ByRef Out_Is_TrigM_ResutlEorr As Boolean,
                                                   ByRef Out_EorrString As String)
            ' The base S1 takes its X from Point_S1_Abs and its Y from Point_J1_Abs, so every
            ' relative point below is measured from this mixed point.
            Dim Point_S1_InFeederIs_0 As Coord_XY = New Coord_XY              ' 框架最低S1在Feeder下的坐标，，用于参考！
            Point_S1_InFeederIs_0.X = Point_S1_Abs.X
            Point_S1_InFeederIs_0.Y = Point_J1_Abs.Y
            Dim Point_S2_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M1_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M2_InFeederIs_0 As Coord_XY = New Coord_XY


            ' Each offset becomes an absolute point with X = S1.X + rel.X and Y = S1.Y - rel.Y.
            ' Only the fields of the output objects are written, which is why new objects are
            ' passed in.
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_S2_RelativeBaseS1_InFeederIs0, Point_S2_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M1_RelativeBaseS1_InFeederIs0, Point_M1_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M2_RelativeBaseS1_InFeederIs0, Point_M2_InFeederIs_0)

            ' Every point, S1 included, goes through GetLaserPoint_InM_EveryY with a Y argument of
            ' 0 before it is used.
            Dim Point_S1_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_S1_InFeederIs_0, 0.0)
            Dim Point_S2_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_S2_InFeederIs_0, 0.0)
            Dim Point_M1_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M1_InFeederIs_0, 0.0)
            Dim Point_M2_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M2_InFeederIs_0, 0.0)

            ' The hand-table S2 is already absolute, so it skips the relative step and is only
            ' converted.
            Dim Point_HandS2_InFeederIs0_InM As Coord_XY = GetLaserPoint_InM_EveryY(PoitTableHandS2_Abs, 0)



            ' All outputs are filled by GetLaserCvlCoord_Inside; this method only prepares the
            ' five points.
            Call GetLaserCvlCoord_Inside(Point_S1_InFeederIs_0_InM, Point_S2_InFeederIs_0_InM,
                                         Point_M1_InFeederIs_0_InM, Point_M2_InFeederIs_0_InM,
                                         Point_HandS2_InFeederIs0_InM, HeadGerCvlAxisC_Angle_Deg, TrueUseM1M2_FalseUseS1S2_ToMidle,
                                         Out_GetCvl_Axis_X, Out_BoLiaoStart_Y, Out_BoLiao_Long,
                                         Out_TrigM1_Axis_X, Out_TrigM1_Axis_C, Out_TrigM2_Axis_X, Out_TrigM2_Axis_C,
                                         Out_HandTable__FdStart, Out_HandTableHeadGet_X,
                                         Out_Is_TrigM_ResutlEorr, Out_EorrString)


        End Sub

        ''每个点的Y轴不相等，计算到4个点！
        Public Sub GetLaserCvlCoord_4Point(ByVal Point_J1_Abs As Coord_XY, ByVal Point_S1_Abs As Coord_XY,
                           ByVal Point_S2_RelativeBaseS1_InFeederIs0 As Coord_XY, ByVal Point_M1_RelativeBaseS1_InFeederIs0 As Coord_XY,
                                                    ByVal Point_M2_RelativeBaseS1_InFeederIs0 As Coord_XY, ByVal Point_M3_RelativeBaseS1_InFeederIs0 As Coord_XY, ByVal Point_M4_RelativeBaseS1_InFeederIs0 As Coord_XY,
                                                   ByVal PoitTableHandS2_Abs As Coord_XY,
                                                   ByVal HeadGerCvlAxisC_Angle_Deg As Double,
                                                   ByVal TrueUseM1M3_FalseUseS1S2_ToMidle As Boolean,
                                                   ByRef Out_GetCvl_Axis_X As Double,
                                                   ByRef Out_BoLiaoStart_Y As Double,
                                                   ByRef Out_BoLiao_Long As Double,
                                                   ByRef Out_TrigM1_Axis_X As Double,
                                                   ByRef Out_TrigM1_Axis_C As Double,
                                                   ByRef Out_TrigM2_Axis_X As Double,
                                                   ByRef Out_TrigM2_Axis_C As Double,
                                                   ByRef Out_TrigM3_Axis_X As Double,
                                                   ByRef Out_TrigM3_Axis_C As Double,
                                                   ByRef Out_TrigM4_Axis_X As Double,
                                                   ByRef Out_TrigM4_Axis_C As Double,
                                                   ByRef Out_HandTable__FdStart As Double,
                                                   ByRef Out_HandTableHeadGet_X As Double,
                                                   ByRef Out_Is_TrigM_ResutlEorr As Boolean,
                                                   ByRef Out_EorrString As String)
            ' Same preparation as GetLaserCvlCoord_2PointRelative, extended with M3 and M4, and
            ' again the base S1 combines S1's X with J1's Y.
            Dim Point_S1_InFeederIs_0 As Coord_XY = New Coord_XY              ' 框架最低S1在Feeder下的坐标，，用于参考！
            Point_S1_InFeederIs_0.X = Point_S1_Abs.X
            Point_S1_InFeederIs_0.Y = Point_J1_Abs.Y
            Dim Point_S2_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M1_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M2_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M3_InFeederIs_0 As Coord_XY = New Coord_XY
            Dim Point_M4_InFeederIs_0 As Coord_XY = New Coord_XY

            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_S2_RelativeBaseS1_InFeederIs0, Point_S2_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M1_RelativeBaseS1_InFeederIs0, Point_M1_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M2_RelativeBaseS1_InFeederIs0, Point_M2_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M3_RelativeBaseS1_InFeederIs0, Point_M3_InFeederIs_0)
            GetAbsCoore_From_RelativeBaseS1(Point_S1_InFeederIs_0, Point_M4_RelativeBaseS1_InFeederIs0, Point_M4_InFeederIs_0)

            Dim Point_S1_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_S1_InFeederIs_0, 0.0)
            Dim Point_S2_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_S2_InFeederIs_0, 0.0)
            Dim Point_M1_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M1_InFeederIs_0, 0.0)
            Dim Point_M2_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M2_InFeederIs_0, 0.0)
            Dim Point_M3_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M3_InFeederIs_0, 0.0)
            Dim Point_M4_InFeederIs_0_InM As Coord_XY = GetLaserPoint_InM_EveryY(Point_M4_InFeederIs_0, 0.0)

            Dim Point_HandS2_InFeederIs0_InM As Coord_XY = GetLaserPoint_InM_EveryY(PoitTableHandS2_Abs, 0)

            ' The six converted points and the hand-table point go to
            ' GetLaserCvlCoord_Inside_Base13, which fills the outputs, including the M3 and M4
            ' trigger values.
            Call GetLaserCvlCoord_Inside_Base13(Point_S1_InFeederIs_0_InM, Point_S2_InFeederIs_0_InM,
                                         Point_M1_InFeederIs_0_InM, Point_M2_InFeederIs_0_InM,
                                        Point_M3_InFeederIs_0_InM, Point_M4_InFeederIs_0_InM,
                                         Point_HandS2_InFeederIs0_InM, HeadGerCvlAxisC_Angle_Deg, TrueUseM1M3_FalseUseS1S2_ToMidle,
                                         Out_GetCvl_Axis_X, Out_BoLiaoStart_Y, Out_BoLiao_Long,
                                         Out_TrigM1_Axis_X, Out_TrigM1_Axis_C, Out_TrigM2_Axis_X, Out_TrigM2_Axis_C,
                                         Out_TrigM3_Axis_X, Out_TrigM3_Axis_C, Out_TrigM4_Axis_X, Out_TrigM4_Axis_C,
                                         Out_HandTable__FdStart, Out_HandTableHeadGet_X,
                                         Out_Is_TrigM_ResutlEorr, Out_EorrString)


        End Sub

        ''' <summary>
        ''' Adds an S1-relative offset to S1 in a system whose Y runs opposite to the absolute Y. A
        ''' and B cancel out, leaving out.X = S1.X + rel.X and out.Y = S1.Y - rel.Y. For example, S1
        ''' (200, 80) and offset (30, 10) give (230, 70).
        ''' </summary>
        Public Sub GetAbsCoore_From_RelativeBaseS1(ByVal Point_S1_Abs_In As Coord_XY,
                           ByVal Point_S2_RelativeBaseS1_InFeederIs0 As Coord_XY, ByRef Point_S2_ABS_Out As Coord_XY)
            ' S1 is moved by -A in X and mirrored about B in Y. The reverse of this transform is
            ' applied when the result is written out.
            Dim Point_S1_tu2 As Coord_XY = New Coord_XY(-X0_LaserCenterInM_X_A + Point_S1_Abs_In.X, X0_LaserCenterInM_Y_B _
                  - Point_S1_Abs_In.Y)

            Dim Point_S2_Abs_inM As Coord_XY = New Coord_XY(Point_S2_RelativeBaseS1_InFeederIs0.X + Point_S1_tu2.X, Point_S2_RelativeBaseS1_InFeederIs0.Y + Point_S1_tu2.Y)
            ' The fields of the caller's object are written, so Point_S2_ABS_Out must not be
            ' Nothing; the reference itself is never replaced.
            Point_S2_ABS_Out.X = Point_S2_Abs_inM.X + X0_LaserCenterInM_X_A
            Point_S2_ABS_Out.Y = X0_LaserCenterInM_Y_B - Point_S2_Abs_inM.Y
        End Sub

        ''将绝对坐标转为基于图面第1点的基准坐标
        Public Sub GetRelativeCoore_From_AbsBaseS1(ByVal Point_S1_Abs_In As Coord_XY,
                           ByVal Point_S2_Abs_In As Coord_XY, ByRef Point_S2_Relative_InFeederIs0_Out As Coord_XY)
            ' Inverse of GetAbsCoore_From_RelativeBaseS1: both points get the same transform, so A
            ' and B cancel, leaving rel.X = S2.X - S1.X and rel.Y = S1.Y - S2.Y. For example, S1
            ' (200, 80) and S2 (230, 70) give (30, 10), the offset from the forward example.
            Dim Point_S1_tu2 As Coord_XY = New Coord_XY(-X0_LaserCenterInM_X_A + Point_S1_Abs_In.X, X0_LaserCenterInM_Y_B _
                  - Point_S1_Abs_In.Y)

            Dim Point_S2_tu2 As Coord_XY = New Coord_XY(-X0_LaserCenterInM_X_A + Point_S2_Abs_In.X, X0_LaserCenterInM_Y_B _
                  - Point_S2_Abs_In.Y)

            ' The output is written field by field, so the object passed in must already exist.
            Point_S2_Relative_InFeederIs0_Out.X = Point_S2_tu2.X - Point_S1_tu2.X
            Point_S2_Relative_InFeederIs0_Out.Y = Point_S2_tu2.Y - Point_S1_tu2.Y


        End Sub

        ''' <summary>
        ''' Turns converted feeder points into axis targets. A base point, the midpoint of either M1
        ''' and M2 or S1 and S2, fixes the pick X and the feed start Y. M1 and M2, shifted by that
        ''' Y, go to GetGotoCenterCoord for their X and C values, and the hand-table point sets the
        ''' last two outputs.
        ''' </summary>
        Private Sub GetLaserCvlCoord_Inside(ByVal Point_S1_InFeederIs0 As Coord_XY, ByVal Point_S2_InFeederIs0 As Coord_XY,
                           ByVal Point_M1_InFeederIs0 As Coord_XY, ByVal Point_M2_InFeederIs0 As Coord_XY,
                                           ByVal Point_HandS2_InFeederIs0 As Coord_XY,
                                                   ByVal HeadGerCvlAxisC_Angle_Deg As Double,
                                                   ByVal TrueUseM1M2_FalseUseS1S2_ToMidle As Boolean,
                                                   ByRef Out_GetCvl_Axis_X As Double,
                                                   ByRef Out_BoLiaoStart_Y As Double,
                                                   ByRef Out_BoLiao_Long As Double,
                                                   ByRef Out_TrigM1_Axis_X As Double,
                                                   ByRef Out_TrigM1_Axis_C As Double,
                                                   ByRef Out_TrigM2_Axis_X As Double,
                                                   ByRef Out_TrigM2_Axis_C As Double,
                                                   ByRef Out_HandTable__FdStart As Double,
                                                   ByRef Out_HandTableHeadGet_X As Double,
                                                   ByRef Out_Is_TrigM_ResutlEorr As Boolean,
                                                   ByRef Out_EorrString As String)
            Dim Point_Base_InFeeder As Coord_XY
            If TrueUseM1M2_FalseUseS1S2_ToMidle Then
                Point_Base_InFeeder = New Coord_XY((Point_M1_InFeederIs0.X + Point_M2_InFeederIs0.X) / 2.0, (Point_M1_InFeederIs0.Y + Point_M2_InFeederIs0.Y) / 2.0)
            Else
                Point_Base_InFeeder = New Coord_XY((Point_S1_InFeederIs0.X + Point_S2_InFeederIs0.X) / 2.0, (Point_S1_InFeederIs0.Y + Point_S2_InFeederIs0.Y) / 2.0)
            End If

            ' Example: a base of (50, 20), a suction centre of (300, 100) and an up-camera trigger
            ' X of 400 give X = 50 - 300 + 400 = 150 and Y = 100 - 20 = 80.
            Dim CCD_Bottle_Coord_M As Coord_XY = New Coord_XY              ' ----▲
            CCD_Bottle_Coord_M.X = Point_Base_InFeeder.X - UpSuctionTrigPositinoCenterInM_inside.X + CCD_UpTrigMachinePositino_X_inside '（标准）  '---上切断吸附中心在M中的坐标(不晃动的时候), - 上CCD移到框架上方,中心在M中的坐标,
            CCD_Bottle_Coord_M.Y = UpSuctionTrigPositinoCenterInM_inside.Y - Point_Base_InFeeder.Y   '（标准）  '---折弯出料位置中心最低点到上切断（吸附）中心的Y距离
            Out_GetCvl_Axis_X = CCD_Bottle_Coord_M.X
            Out_BoLiaoStart_Y = CCD_Bottle_Coord_M.Y

            ' CCD_Bottle_Coord_M.Y equals Out_BoLiaoStart_Y, set just above, so the last two terms
            ' cancel and the length is S2.Y - S1.Y.
            Out_BoLiao_Long = Point_S2_InFeederIs0.Y - Point_S1_InFeederIs0.Y + CCD_Bottle_Coord_M.Y - Out_BoLiaoStart_Y

            ' Only Y is moved, by adding the feed start Y; X is used as it is.
            Dim Point_M1_inM As New Coord_XY(Point_M1_InFeederIs0.X, Point_M1_InFeederIs0.Y + CCD_Bottle_Coord_M.Y)
            Dim Point_M2_inM As New Coord_XY(Point_M2_InFeederIs0.X, Point_M2_InFeederIs0.Y + CCD_Bottle_Coord_M.Y)
            ' Each trigger request carries the point, the head C angle in degrees and the pick
            ' axis X, and GetGotoCenterCoord returns the X and C targets for it.
            Dim CCDResultPram_TP_CvlM1 As CCDResultTP_WithAxisX = New CCDResultTP_WithAxisX(Point_M1_inM.X, Point_M1_inM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
            ' Both calls are handed the same error flag and error text. What the caller sees after
            ' return therefore also depends on the M2 call below.
            GetGotoCenterCoord(CCDResultPram_TP_CvlM1, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM1_Axis_X, Out_TrigM1_Axis_C)

            Dim CCDResultPram_TP_CvlM2 As CCDResultTP_WithAxisX = New CCDResultTP_WithAxisX(Point_M2_inM.X, Point_M2_inM.Y, HeadGerCvlAxisC_Angle_Deg, Out_GetCvl_Axis_X)
            GetGotoCenterCoord(CCDResultPram_TP_CvlM2, Out_Is_TrigM_ResutlEorr, Out_EorrString, Out_TrigM2_Axis_X, Out_TrigM2_Axis_C)

            ' The S1-to-S2 X span is compared with 120, and below that a warning is shown. No
            ' output computed after this depends on the check.
            Dim Vec_S1S2 As Coord_XY = New Coord_XY(Point_S2_InFeederIs0.X - Point_S1_InFeederIs0.X, Point_S2_InFeederIs0.Y - _
            Point_S1_InFeederIs0.Y)
            If Abs(Vec_S1S2.X) < 120.0 Then MessageBoxHC.show("【严重警告】：" & vbCrLf & "1、可能《某种膜的S2》点坐标做错了 ？？【一定要确认】" & vbCrLf & "2、《某种膜的S2》点 是激光指在手动台的左下角 哦？" & vbCrLf & "3、还有一种情况是膜的宽度(在Feeder的前后方向上)小于45mm是也会报这个警？" & vbCrLf & vbCrLf & "【解决方法】：" & vbCrLf & "1、请重新确认《某种膜的S2》的激光位置为 手动台的左下角。", "", True)
            ' This vector runs from the hand-table S2 to the feeder S2. An X span above 120 shows
            ' the second warning, and again nothing that follows depends on it.
            Dim Vec_S2J2 As Coord_XY = New Coord_XY(Point_S2_InFeederIs0.X - Point_HandS2_InFeederIs0.X, Point_S2_InFeederIs0.Y - _
            Point_HandS2_InFeederIs0.Y)

            If Abs(Vec_S2J2.X) > 120.0 Then MessageBoxHC.show("【严重警告】：" & vbCrLf & "1、可能《手动台S2》点坐标做错了 ？？【一定要确认】" & vbCrLf & "2、《手动台S2》点 是激光指在手动台的左下角 哦？" & vbCrLf & vbCrLf & "【解决方法】：" & vbCrLf & "1、请重新确认《手动台S2》的激光位置为 手动台的左下角。", "", True)
            ' The vector's Y is added to the feed start, and its X is subtracted from the pick X,
            ' each rounded to four decimals. For example, a feed start of 80, a pick X of 150, S2
            ' (170, 30) and hand S2 (100, 25) give the vector (70, 5), so the results are 85 and
            ' 80.
            Out_HandTable__FdStart = CDbl((Out_BoLiaoStart_Y + Vec_S2J2.Y).ToString("0.0000"))
            ''托盘上H端取料位置
            Out_HandTableHeadGet_X = CDbl((Out_GetCvl_Axis_X - Vec_S2J2.X).ToString("0.0000"))

        End Sub
    End Class
End Module
