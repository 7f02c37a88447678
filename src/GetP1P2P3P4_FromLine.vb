' Builds a rectangle centered on a line segment. From two points on the line and a width, it finds
' one corner offset perpendicular to the line at the second point on each side, then the corner
' that squares each side off back at the first point. Get_P4_Bigger makes one Get_P3P4_OneSide
' call per side. Each of those finds its fourth corner, center and angle through GetRcetPram_hc.
' The public overloads return either the four corners or their average plus the angle taken from
' the second side.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro.CalibFix.Implementation
Imports Cognex.VisionPro.Exceptions

Public Class GetP1P2P3P4_FromLine

    ''' <summary>
    ''' The class keeps no state, so every call works only on its arguments.
    ''' </summary>
    Sub New()
        '得到自动获取位置时的参数矫正
    End Sub




    ''' <summary>
    ''' Index 0 is the first-point corner and index 1 the second-point corner on the True side;
    ''' index 2 is the second-point corner and index 3 the first-point corner on the False side. For
    ''' line (0,0)-(10,0) and width 5 they come out near (0,5), (10,5), (10,-5) and (0,-5).
    ''' </summary>
    Sub GetLine_RegionPoins(ByVal LineStartPoint As Coord_XY,
                            ByVal LineEndPoint As Coord_XY,
                            ByVal RegionWidth As Double,
                            ByRef MyPointsP1P2P3P4() As Coord_XY)
        Dim RegionPointsP1P2P3P4(3) As Coord_XY
        RegionPointsP1P2P3P4(0) = New Coord_XY
        RegionPointsP1P2P3P4(1) = New Coord_XY
        RegionPointsP1P2P3P4(2) = New Coord_XY
        RegionPointsP1P2P3P4(3) = New Coord_XY


        Dim AngleOUT As Double
        Get_P4_Bigger(LineStartPoint, LineEndPoint, RegionWidth, RegionPointsP1P2P3P4(0), RegionPointsP1P2P3P4(1), RegionPointsP1P2P3P4(2), RegionPointsP1P2P3P4(3), AngleOUT)
        MyPointsP1P2P3P4 = RegionPointsP1P2P3P4

    End Sub

    ''' <summary>
    ''' Builds the same rectangle as the overload above, reduced to the average of its corners and
    ''' an angle. For line (0,0)-(10,0) with width 5, the center lands near the segment midpoint
    ''' (5,0).
    ''' </summary>
    Sub GetLine_RegionPoins(ByVal LineStartPoint As Coord_XY,
                            ByVal LineEndPoint As Coord_XY,
                            ByVal RegionWidth As Double,
                            ByRef RectCenter As Coord_XYA)
        Dim RegionPointsP1P2P3P4(3) As Coord_XY
        RegionPointsP1P2P3P4(0) = New Coord_XY
        RegionPointsP1P2P3P4(1) = New Coord_XY
        RegionPointsP1P2P3P4(2) = New Coord_XY
        RegionPointsP1P2P3P4(3) = New Coord_XY


        Dim AngleOUT As Double
        Get_P4_Bigger(LineStartPoint, LineEndPoint, RegionWidth, RegionPointsP1P2P3P4(0), RegionPointsP1P2P3P4(1), RegionPointsP1P2P3P4(2), RegionPointsP1P2P3P4(3), AngleOUT)
        RectCenter.X = (RegionPointsP1P2P3P4(0).X + RegionPointsP1P2P3P4(1).X + RegionPointsP1P2P3P4(2).X + RegionPointsP1P2P3P4(3).X) / 4
        RectCenter.Y = (RegionPointsP1P2P3P4(0).Y + RegionPointsP1P2P3P4(1).Y + RegionPointsP1P2P3P4(2).Y + RegionPointsP1P2P3P4(3).Y) / 4
        ' The angle is the one worked out on the False side, not the True side.
        RectCenter.A = AngleOUT

    End Sub


    ''' <param name="Point1">入内的第一个点</param>
    ''' <param name="Point2">入内的第二个点</param>
    ''' <param name="Rect_Width">自动上下移动时，用，得到xy的偏差，应该是竖着的上下移动，所以不用设置width</param>
    ''' <param name="Rect_P1">P1的Y值应在，P2的Y值上，</param>
    Private Sub Get_P4_Bigger(ByVal Point1 As Coord_XY, ByVal Point2 As Coord_XY, ByVal Rect_Width As Double, ByRef Rect_P1 As Coord_XY, ByRef Rect_P2 As Coord_XY, ByRef Rect_P3 As Coord_XY, ByRef Rect_P4 As Coord_XY, ByRef AngleOUT As Double)
        Dim RectCenter_AngleDegX_To_Y_out As Coord_XYA = New Coord_XYA
        Dim RectCenter_AngleDegP3_To_P2_out As Coord_XYA = New Coord_XYA()

        ' Both sides share Point1 and Point2, so the two halves meet along the segment and
        ' together span twice Rect_Width across it. The True call fills Rect_P2 as its offset
        ' corner and Rect_P1 as its squared-off corner; the False call fills Rect_P3 and Rect_P4.
        ' Only the False call's center and angle are kept.
        Get_P3P4_OneSide(Point1, Point2, Rect_Width, True, Rect_P2, Rect_P1, RectCenter_AngleDegX_To_Y_out)
        Get_P3P4_OneSide(Point1, Point2, Rect_Width, False, Rect_P3, Rect_P4, RectCenter_AngleDegP3_To_P2_out)
        AngleOUT = RectCenter_AngleDegP3_To_P2_out.A
    End Sub
    ''' <summary>
    ''' 已知直线上的两个点，Rect矩形近似的宽 求解直线上对称的矩形x3,y3,x4,y4,并得到旋转角度
    ''' </summary>
    ''' <param name="Point1">直线上的第几个点（xy）</param>
    ''' <param name="Point2">直线上的第几个点（xy）</param>
    ''' <param name="Rect_Width">矩形的近似宽度</param>
    ''' <param name="RectIsInP1P2_LeftOrRight">矩形取p1p2的左还是右</param>
    Private Sub Get_P3P4_OneSide(ByVal Point1 As Coord_XY,
                        ByVal Point2 As Coord_XY,
                        ByVal Rect_Width As Double,
                        ByVal RectIsInP1P2_LeftOrRight As Boolean,
                        ByRef Point3_out As Coord_XY,
                        ByRef Point4_out As Coord_XY,
                        ByRef RectCenter_AngleDegP3_To_P2_out As Coord_XYA)
        Dim x1 As Double = Point1.X,
            x2 As Double = Point2.X
        Dim x3 As Double
        Dim y1 As Double = Point1.Y,
            y2 As Double = Point2.Y
        Dim y3 As Double
        Dim width As Double = Rect_Width
        Dim RectIsRight As Boolean = RectIsInP1P2_LeftOrRight
        ' The 0.001 terms keep both slopes finite. A vertical line gives K = dy/0.001 instead of a
        ' division by zero, and a horizontal one gives k2 = -1/0.001 = -1000, so the offset is
        ' nearly but not exactly perpendicular.
        Dim K As Double = (y2 - y1) / (x2 - x1 + 0.001)
        Dim k2 As Double = -1 / (K + 0.001)

        ' Both branches reduce to x3 = x2 ∓ width/sqrt(1+k2^2), and y3 then follows slope k2, so
        ' P3 sits at distance |width| from Point2 on the perpendicular. Squaring drops the sign of
        ' width. True takes the smaller x. Example: line (0,0)-(10,0), width 5, gives K = 0 and k2
        ' = -1000. True yields P3 ≈ (9.995, 5) and False yields P3 ≈ (10.005, -5).
        If RectIsRight Then
            '所求的rect在x2的右边
            'y=-1/k*(x-w2)+y2
            x3 = (x2 + x2 * k2 ^ 2 - Math.Sqrt(width ^ 2 + width ^ 2 * k2 ^ 2)) / (1 + k2 ^ 2)

        Else
            '所求的rect在x2的左边
            'y=-1/k*(x-w2)+y2
            x3 = (x2 + x2 * k2 ^ 2 + Math.Sqrt(width ^ 2 + width ^ 2 * k2 ^ 2)) / (1 + k2 ^ 2)
        End If
        y3 = k2 * (x3 - x2) + y2


        Dim RectCenter_AngleDegX_To_Y_out As Coord_XYA = New Coord_XYA


        Dim RectSize As Coord_XY = New Coord_XY,
            IsRunOK As Boolean = True, EorrStri As String = ""
        Point3_out.X = x3
        Point3_out.Y = y3

        ' A width below 0.001 puts P3 on Point2, and coincident line points put Point1 on Point2,
        ' so the helper takes its failure branch. Its message is thrown, as there is no rectangle.
        GetRcetPram_hc(Point1, Point2, Point3_out, RectCenter_AngleDegX_To_Y_out, RectSize, Point4_out, IsRunOK, EorrStri)
        If IsRunOK = False Then Throw New ApplicationException(EorrStri)
        ' Only center and angle go back to the caller; RectSize is not used further.
        RectCenter_AngleDegP3_To_P2_out = RectCenter_AngleDegX_To_Y_out

    End Sub

    ''' <param name="Point1">矩形的其中三个点P1,e1,e2</param>
    ''' <param name="RectCenter_AngleDegP3_To_P2">得到矩形的旋转角度（用于自动上下移动矫正）P3_To_P2,I需要矩形的方向的角度 </param>
    ''' <param name="RectSize">得到矩形的宽高，（用于自动上下移动矫正）</param> 
    Private Sub GetRcetPram_hc(ByVal Point1 As Coord_XY,
                           ByVal Point2 As Coord_XY,
                           ByVal Point3 As Coord_XY,
                           ByRef RectCenter_AngleDegP3_To_P2 As Coord_XYA,
                           ByRef RectSize As Coord_XY,
                           ByRef Point4 As Coord_XY,
                           ByRef IsRunOK As Boolean,
                           ByRef EorrStri As String)
        ' L1 is the side Point1-Point2 and L2 the side Point2-Point3. They become the rectangle's
        ' size when neither is shorter than 0.001.
        Dim L1 As Double = Coord_XY.GetLongOfTwoPoint(Point1, Point2),
            L2 As Double = Coord_XY.GetLongOfTwoPoint(Point2, Point3)
        If (L1 < 0.001) Or (L2 < 0.001) Then
            '两个点重合，无法得到一个矩形
            IsRunOK = False
            EorrStri = "矩形的3个点至少有两种点重合？"
            ' On failure, Point4 and the center are left as they came in, and only RectSize is
            ' set, to 0.01 each way.
            RectSize.X = 0.01
            RectSize.Y = 0.01
        Else
            RectSize.X = L1
            RectSize.Y = L2
            Dim x1 As Double = Point1.X,
                x2 As Double = Point2.X,
                x3 As Double = Point3.X,
                x4 As Double

            Dim y1 As Double = Point1.Y,
                y2 As Double = Point2.Y,
                y3 As Double = Point3.Y,
                y4 As Double
            ' P4 is the foot of the perpendicular from Point1 onto the line through Point3
            ' perpendicular to Point3-Point2. The shared denominator is |Point3-Point2|^2, which
            ' the L2 check keeps away from zero. With a right angle at Point2 this equals
            ' Point1+Point3-Point2: (0,0),(1,0),(1,1) gives (0,1). With (0,0),(2,0),(3,1) it gives
            ' (2,2).
            x4 = (x2 ^ 2 * x3 - 2 * x2 * x3 ^ 2 + x3 ^ 3 - x2 * y1 * y2 + x3 * y1 * y2 + x1 * y2 ^ 2 + x2 * y1 * y3 - x3 * y1 * y3 - 2 * x1 * y2 * y3 + x2 * y2 * y3 - x3 * y2 * y3 + x1 * y3 ^ 2 - x2 * y3 ^ 2 + x3 * y3 ^ 2) / (x2 ^ 2 - 2 * x2 * x3 + x3 ^ 2 + y2 ^ 2 - 2 * y2 * y3 + y3 ^ 2)
            y4 = (x2 ^ 2 * y1 - 2 * x2 * x3 * y1 + x3 ^ 2 * y1 - x1 * x2 * y2 + x1 * x3 * y2 + x2 * x3 * y2 - x3 ^ 2 * y2 + x1 * x2 * y3 - x1 * x3 * y3 - x2 * x3 * y3 + x3 ^ 2 * y3 + y2 ^ 2 * y3 - 2 * y2 * y3 ^ 2 + y3 ^ 3) / (x2 ^ 2 - 2 * x2 * x3 + x3 ^ 2 + y2 ^ 2 - 2 * y2 * y3 + y3 ^ 2)
            Point4.X = x4
            Point4.Y = y4
            ' The center is the plain average of the four corners.
            RectCenter_AngleDegP3_To_P2.X = (x1 + x2 + x3 + x4) / 4
            RectCenter_AngleDegP3_To_P2.Y = (y1 + y2 + y3 + y4) / 4
            Dim Point3To_Point2_A As Coord_XYA = New Coord_XYA
            PointPoint_ToPointAngle(Point3, Point2, Point3To_Point2_A)
            ' The angle is the A that PointPoint_ToPointAngle reports for Point3 toward Point2,
            ' less 90.
            RectCenter_AngleDegP3_To_P2.A = Point3To_Point2_A.A - 90
        End If
    End Sub

End Class
