' Lets an operator mark a rectangle or a circle on a grey image by clicking points on the Cognex
' display, then reports which shape was confirmed. ShowForm_King loads the image, resets the
' shared graphics and blocks in ShowDialog. MouseDown records each click in PointAdd1–3 and
' advances Click_Count, and MouseMove redraws the guide lines and a live preview shape from the
' points so far and the cursor. The shape still visible after the last click is the result: the OK
' button turns its visibility into DrawResult_0AllNG_1RectOK_2CircleOK, which the caller reads
' with CogRectangleAffine_Object or CogCircle_Object after the dialog returns. Changing mode hides
' every graphic and restarts the click count.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.Display
Public Class Form3PointToRect
    ''' <summary>
    ''' 0 when nothing was confirmed, 1 for the rectangle, 2 for the circle. ShowForm_King and
    ''' cancel reset it to 0, and only the OK button sets it otherwise.
    ''' </summary>
    Public DrawResult_0AllNG_1RectOK_2CircleOK As Integer = 0

    ''' <summary>
    ''' Result shapes the caller reads after the dialog. They are reused on every call and reset by
    ''' ShowForm_King to a default size at the origin, so their values only mean something when
    ''' DrawResult says so.
    ''' </summary>
    Public CogRectangleAffine_Object As New CogRectangleAffine
    Public CogCircle_Object As New CogCircle

    ''' <summary>
    ''' Rubber-band guides: P1P2 runs from the first click to the cursor and P2P3 from the second
    ''' click to the cursor. Both are hidden again on the final click of a shape.
    ''' </summary>
    Dim CogLineSegment_P1P2 As New CogLineSegment
    Dim CogLineSegment_P2P3 As New CogLineSegment

    ''' <summary>
    ''' Rect_3Point and Rect_3PointBigger take three clicks, Circle_3Point takes three points on the
    ''' rim, and Circle_2Point takes a centre and then a rim point.
    ''' </summary>
    Private Enum DrawType
        Rect_3Point = 0
        Rect_3PointBigger
        Circle_3Point
        Circle_2Point
    End Enum

    ''' <summary>
    ''' Number of clicks taken for the current shape. MouseDown raises it before acting and sets it
    ''' back to 0 on the last click, after which MouseMove no longer changes the preview.
    ''' </summary>
    Dim Click_Count As Integer = 0

    ''' <summary>
    ''' Image-space positions of the first, second and third clicks, overwritten on each round of
    ''' clicking.
    ''' </summary>
    Dim PointAdd1 As New Coord_T_Coord.Coord_XY
    Dim PointAdd2 As New Coord_T_Coord.Coord_XY
    Dim PointAdd3 As New Coord_T_Coord.Coord_XY
    Dim PointAdd4 As New Coord_T_Coord.Coord_XY

    Dim DrawType_Object As DrawType = DrawType.Rect_3Point

    Dim DisplayLiveCross_Object As C_PinTu.DisplayLiveCross
    Private Sub Form3PointToRect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Attaches the context menu to the display when the form loads; creating the object is the
        ' whole step, and no reference to it is kept.
        Dim MycontextMenu As New DisplayContrlSub.CogDisplay_ContextMenuStrip(CogRecord3PointToRect, False)
    End Sub
    Private Sub Form3PointToRect_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Stretches the display to fill the form, leaving 30 pixels across and 50 below it. Resize
        ' events that arrive before the control has a handle or before the form is shown change
        ' nothing.
        If Me.CogRecord3PointToRect.IsHandleCreated = True And Me.Visible = True Then
            Dim CogRecordSize As New System.Drawing.Size
            ' Example: a form of 800 by 600 with the display at Y 40 gives a display 770 wide and
            ' 510 high.
            CogRecordSize.Height = Me.Size.Height - Me.CogRecord3PointToRect.Location.Y - 50
            CogRecordSize.Width = Me.Size.Width - 30
            Me.CogRecord3PointToRect.Size = CogRecordSize
            Me.CogRecord3PointToRect.Size = CogRecordSize
            If Me.CogRecord3PointToRect.Image IsNot Nothing Then 'RF采集后才显示
                Me.CogRecord3PointToRect.Fit(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all four mode buttons and also runs for the button being unchecked.
    ''' Select Case True picks whichever button is checked at that moment.
    ''' </summary>
    Private Sub rb3pointDrawRect_CheckedChanged(sender As Object, e As EventArgs) Handles rb3pointDrawRect.CheckedChanged, rb3pointDrawCircle.CheckedChanged, rb2pointDrawCircle.CheckedChanged, rb3pointDrawRectBigger.CheckedChanged
        Select Case True

            Case rb3pointDrawRect.Checked
                Me.DrawType_Object = DrawType.Rect_3Point
            Case rb3pointDrawRectBigger.Checked
                Me.DrawType_Object = DrawType.Rect_3PointBigger
                Me.Text = "3点定矩形：等待点击【第1/3】个点"
            Case rb3pointDrawCircle.Checked
                Me.DrawType_Object = DrawType.Circle_3Point
                Me.Text = "3点定圆：等待点击【第1/3】个点"
            Case rb2pointDrawCircle.Checked
                Me.DrawType_Object = DrawType.Circle_2Point
                Me.Text = "2点定圆：等待点击【第1/2】个点"

            ' Reached only when none of the four buttons is checked.
            Case Else
                FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("rb3pointDrawRect_CheckedChanged中DrawType_Object未知类型", "", True)
                Return
        End Select

        ' Any half-drawn or finished shape from the previous mode is hidden and counting restarts,
        ' so a mode change also clears what OK would report.
        Me.CogLineSegment_P1P2.Visible = False
        Me.CogLineSegment_P2P3.Visible = False
        Me.CogRectangleAffine_Object.Visible = False
        Me.CogCircle_Object.Visible = False
        Me.Click_Count = 0
    End Sub
    ''' <summary>
    ''' Entry point for callers. A null image returns at once without showing the form; otherwise
    ''' the image is shown, graphics and state are reset, and the call blocks in ShowDialog until
    ''' OK, cancel or close.
    ''' </summary>
    Public Sub ShowForm_King(ByVal CogImage As CogImage8Grey)
        If CogImage Is Nothing Then
            Return
        End If
        Me.CogRecord3PointToRect.Image = CogImage
        Me.CogRecord3PointToRect.Fit(False)
        Click_Count = 0


        ' The default rectangle and circle are non-interactive and have no degrees of freedom, so
        ' the user cannot drag them. They change only through the mouse handlers.
        CogRectangleAffine_Object.CenterX = 0
        CogRectangleAffine_Object.CenterY = 0
        CogRectangleAffine_Object.SideXLength = 4
        CogRectangleAffine_Object.SideYLength = 1.2
        CogRectangleAffine_Object.Color = CogColorConstants.Red
        CogRectangleAffine_Object.LineWidthInScreenPixels = 3
        CogRectangleAffine_Object.Interactive = False
        CogRectangleAffine_Object.GraphicDOFEnable = CogRectangleAffineDOFConstants.None


        CogCircle_Object.CenterX = 0
        CogCircle_Object.CenterY = 0
        CogCircle_Object.Radius = 1
        CogCircle_Object.Color = CogColorConstants.Red
        CogCircle_Object.LineWidthInScreenPixels = 3
        CogCircle_Object.Interactive = False
        CogCircle_Object.GraphicDOFEnable = CogCircleDOFConstants.None


        Dim Result As Integer
        ' If an entry named "PositionRectangle" is already present from an earlier call it is
        ' removed, and then the four shared graphics are added again under that one name.
        Result = Me.CogRecord3PointToRect.InteractiveGraphics.FindItem("PositionRectangle", CogDisplayZOrderConstants.Back)

        If Result = -1 Then

        Else
            Me.CogRecord3PointToRect.InteractiveGraphics.Remove("PositionRectangle")
        End If
        Me.CogRecord3PointToRect.InteractiveGraphics.Add(Me.CogRectangleAffine_Object, "PositionRectangle", True)
        Me.CogRecord3PointToRect.InteractiveGraphics.Add(Me.CogLineSegment_P1P2, "PositionRectangle", True)
        Me.CogRecord3PointToRect.InteractiveGraphics.Add(Me.CogLineSegment_P2P3, "PositionRectangle", True)
        Me.CogRecord3PointToRect.InteractiveGraphics.Add(Me.CogCircle_Object, "PositionRectangle", True)

        ' Everything starts hidden; a shape appears only once MouseMove has enough points.
        Me.CogLineSegment_P1P2.Visible = False
        Me.CogLineSegment_P2P3.Visible = False
        Me.CogRectangleAffine_Object.Visible = False
        Me.CogCircle_Object.Visible = False
        Me.CogLineSegment_P1P2.LineWidthInScreenPixels = 2
        Me.CogLineSegment_P2P3.LineWidthInScreenPixels = 2

        ' Cleared before showing, so closing or cancelling reports 0 rather than a result from an
        ' earlier call.
        Me.DrawResult_0AllNG_1RectOK_2CircleOK = 0
        DisplayLiveCross_Object = New C_PinTu.DisplayLiveCross(Me.CogRecord3PointToRect)
        Me.ShowDialog()


    End Sub


    ''' <summary>
    ''' Writes the four corners from the rectangle's centre and side lengths without using Rotation,
    ''' so they are the corners of the unrotated rectangle. Example: centre (10,20) with sides 4 by
    ''' 1.2 gives left-up (8,19.4) and right-down (12,20.6).
    ''' </summary>
    Private Sub GetMe_4point_XianShu(ByVal Point_LeftUp As Coord_T_Coord.Coord_XY, ByVal Point_LeftDown As Coord_T_Coord.Coord_XY,
                                         ByVal Point_RightUp As Coord_T_Coord.Coord_XY, ByVal Point_RightDown As Coord_T_Coord.Coord_XY)
        Point_LeftUp.X = Me.CogRectangleAffine_Object.CenterX - Me.CogRectangleAffine_Object.SideXLength / 2
        Point_LeftUp.Y = Me.CogRectangleAffine_Object.CenterY - Me.CogRectangleAffine_Object.SideYLength / 2
        Point_RightUp.X = Me.CogRectangleAffine_Object.CenterX + Me.CogRectangleAffine_Object.SideXLength / 2
        Point_RightUp.Y = Me.CogRectangleAffine_Object.CenterY - Me.CogRectangleAffine_Object.SideYLength / 2

        Point_LeftDown.X = Me.CogRectangleAffine_Object.CenterX - Me.CogRectangleAffine_Object.SideXLength / 2
        Point_LeftDown.Y = Me.CogRectangleAffine_Object.CenterY + Me.CogRectangleAffine_Object.SideYLength / 2

        Point_RightDown.X = Me.CogRectangleAffine_Object.CenterX + Me.CogRectangleAffine_Object.SideXLength / 2
        Point_RightDown.Y = Me.CogRectangleAffine_Object.CenterY + Me.CogRectangleAffine_Object.SideYLength / 2
    End Sub

    ''' <summary>
    ''' Turns three corners P1, P2 and P3 into a centre, a size, an angle and a fourth corner. The X
    ''' size is |P1P2| and the Y size is |P2P3|. P4 is the foot of the perpendicular from P1 onto
    ''' the line through P3 square to P2P3, and the centre is the mean of all four corners. Example:
    ''' P1 (0,0), P2 (4,0), P3 (4,2) give P4 (0,2), centre (2,1) and size 4 by 2.
    ''' </summary>
    Private Sub GetRcetPram(ByVal Point1 As Coord_T_Coord.Coord_XY, ByVal Point2 As Coord_T_Coord.Coord_XY, ByVal Point3 As Coord_T_Coord.Coord_XY,
                            ByRef RectCenter_AngleDegP3_To_P2 As Coord_T_Coord.Coord_XYA, ByRef RectSize As Coord_T_Coord.Coord_XY, ByRef Point4 As Coord_T_Coord.Coord_XY,
                            ByRef IsRunOK As Boolean, ByRef EorrStri As String)

        Dim P1P2L As Double
        Dim P2P3L As Double
        P1P2L = Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(Point1, Point2)
        P2P3L = Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(Point2, Point3)

        ' Either side shorter than 0.1 pixel fails. This also keeps the shared denominator |P2P3|²
        ' of the P4 formulas at 0.01 or more. On failure only RectSize, IsRunOK and EorrStri are
        ' written.
        If P1P2L < 0.1 Or P2P3L < 0.1 Then
            IsRunOK = False
            EorrStri = "矩形的3个点至少有两种点重合？"
            RectSize.X = 0.1
            RectSize.Y = 0.1
            Return
        End If
        IsRunOK = True

        RectSize.X = P1P2L
        RectSize.Y = P2P3L

        ' The corners need not form a right angle: P1 (0,0), P2 (4,0), P3 (5,2) give P4 (1.8,3.6),
        ' while RectSize still takes the raw side lengths.
        Dim CoordP1X, CoordP2X, CoordP3X, CoordP1Y, CoordP2Y, CoordP3Y As Double
        CoordP1X = Point1.X
        CoordP2X = Point2.X
        CoordP3X = Point3.X
        CoordP1Y = Point1.Y
        CoordP2Y = Point2.Y
        CoordP3Y = Point3.Y


        '求第4个点
        Dim P4X As Double = (CoordP2X ^ 2 * CoordP3X - 2 * CoordP2X * CoordP3X ^ 2 + CoordP3X ^ 3 - CoordP2X * CoordP1Y * CoordP2Y + CoordP3X * CoordP1Y * CoordP2Y + CoordP1X * CoordP2Y ^ 2 + CoordP2X * CoordP1Y * CoordP3Y - CoordP3X * CoordP1Y * CoordP3Y - 2 * CoordP1X * CoordP2Y * CoordP3Y + CoordP2X * CoordP2Y * CoordP3Y - CoordP3X * CoordP2Y * CoordP3Y + CoordP1X * CoordP3Y ^ 2 - CoordP2X * CoordP3Y ^ 2 + CoordP3X * CoordP3Y ^ 2) / (CoordP2X ^ 2 - 2 * CoordP2X * CoordP3X + CoordP3X ^ 2 + CoordP2Y ^ 2 - 2 * CoordP2Y * CoordP3Y + CoordP3Y ^ 2)
        Dim P4Y As Double = (CoordP2X ^ 2 * CoordP1Y - 2 * CoordP2X * CoordP3X * CoordP1Y + CoordP3X ^ 2 * CoordP1Y - CoordP1X * CoordP2X * CoordP2Y + CoordP1X * CoordP3X * CoordP2Y + CoordP2X * CoordP3X * CoordP2Y - CoordP3X ^ 2 * CoordP2Y + CoordP1X * CoordP2X * CoordP3Y - CoordP1X * CoordP3X * CoordP3Y - CoordP2X * CoordP3X * CoordP3Y + CoordP3X ^ 2 * CoordP3Y + CoordP2Y ^ 2 * CoordP3Y - 2 * CoordP2Y * CoordP3Y ^ 2 + CoordP3Y ^ 3) / (CoordP2X ^ 2 - 2 * CoordP2X * CoordP3X + CoordP3X ^ 2 + CoordP2Y ^ 2 - 2 * CoordP2Y * CoordP3Y + CoordP3Y ^ 2)
        Point4.X = P4X
        Point4.Y = P4Y

        RectCenter_AngleDegP3_To_P2.X = (CoordP1X + CoordP2X + CoordP3X + P4X) / 4
        RectCenter_AngleDegP3_To_P2.Y = (CoordP1Y + CoordP2Y + CoordP3Y + P4Y) / 4
        Dim TempCoord_XYA As New Coord_T_Coord.Coord_XYA
        ' The angle is the direction from P3 to P2 as PointPoint_ToPointAngle measures it, less 90
        ' degrees.
        Coord_T_Coord.PointPoint_ToPointAngle(Point3, Point2, TempCoord_XYA)

        RectCenter_AngleDegP3_To_P2.A = TempCoord_XYA.A - 90

    End Sub

    ''' <summary>
    ''' Redraws the preview for the current mode and click count at the cursor position. Nothing
    ''' happens while no image is loaded or before the first click.
    ''' </summary>
    Private Sub CogRecord3PointToRect_MouseMove(sender As Object, e As MouseEventArgs) Handles CogRecord3PointToRect.MouseMove
        If (Me.CogRecord3PointToRect.Image IsNot Nothing) Then
            Dim mouseX, mouseY As Double
            ' Maps the mouse position from the display's "*" space into the image's "." space, the
            ' same mapping MouseDown uses for clicks.
            Dim TmpTransform2DLinear As CogTransform2DLinear = CogRecord3PointToRect.GetTransform(".", "*")
            TmpTransform2DLinear.MapPoint(e.X, e.Y, mouseX, mouseY)

            Select Case Me.DrawType_Object
                Case DrawType.Rect_3Point
                    Select Case Me.Click_Count
                        Case 1
                            Me.CogLineSegment_P1P2.EndX = mouseX
                            Me.CogLineSegment_P1P2.EndY = mouseY

                        Case 2
                            Me.CogLineSegment_P2P3.EndX = mouseX
                            Me.CogLineSegment_P2P3.EndY = mouseY

                            ' Get_P4 builds a third corner square to P1P2 at P2, on the cursor's
                            ' side and three times the P2-to-cursor distance away. GetRcetPram
                            ' then sizes and centres the rectangle from P1, P2 and that corner.
                            ' Example: P1 (0,0), P2 (4,0), cursor (4,1) give a corner near (4,3)
                            ' and a preview about 4 by 3 centred near (2,1.5).
                            Dim Point3_Add As New Coord_T_Coord.Coord_XY
                            Dim Point4_Add As New Coord_T_Coord.Coord_XY
                            Get_P4(Me.PointAdd1, Me.PointAdd2, Me.CogLineSegment_P2P3, Point3_Add, Point4_Add)
                            Dim RectCenter_AngleDegP3_To_P2_Add As New Coord_T_Coord.Coord_XYA
                            Dim RectSize_Add As New Coord_T_Coord.Coord_XY
                            Dim Point4_AddView As New Coord_T_Coord.Coord_XY
                            Dim IsRunOK_Add As Boolean
                            Dim EorrStri_Add As String = ""
                            GetRcetPram(Me.PointAdd1, Me.PointAdd2, Point3_Add, RectCenter_AngleDegP3_To_P2_Add, RectSize_Add, Point4_AddView, IsRunOK_Add, EorrStri_Add)
                            ' Coinciding points give no rectangle, so the preview is hidden and
                            ' confirming will not report one.
                            If IsRunOK_Add = False Then
                                Me.CogRectangleAffine_Object.Visible = False
                                Return
                            End If
                            Me.CogRectangleAffine_Object.CenterX = RectCenter_AngleDegP3_To_P2_Add.X
                            Me.CogRectangleAffine_Object.CenterY = RectCenter_AngleDegP3_To_P2_Add.Y
                            Me.CogRectangleAffine_Object.SideXLength = RectSize_Add.X
                            Me.CogRectangleAffine_Object.SideYLength = RectSize_Add.Y
                            Me.CogRectangleAffine_Object.Rotation = RectCenter_AngleDegP3_To_P2_Add.GetReg_FromCurrentDeg
                            Me.CogRectangleAffine_Object.Visible = True

                        Case 3

                    End Select

                Case DrawType.Rect_3PointBigger
                    Select Case Me.Click_Count
                        Case 1
                            Me.CogLineSegment_P1P2.EndX = mouseX
                            Me.CogLineSegment_P1P2.EndY = mouseY

                        Case 2
                            Me.CogLineSegment_P2P3.EndX = mouseX
                            Me.CogLineSegment_P2P3.EndY = mouseY


                            ' Below 0.01 pixel the width (or, for two clicks on one spot, the
                            ' length) would be effectively zero, so the preview is hidden and
                            ' confirming will not report a rectangle.
                            If Me.CogLineSegment_P2P3.Length < 0.01 Or Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(Me.PointAdd1, Me.PointAdd2) < 0.01 Then
                                Me.CogRectangleAffine_Object.Visible = False
                                Return
                            End If
                            Dim LengthAddRatio As Double = 0.7 '长度增加比例
                            '计算中心坐标
                            Dim XY_ofP1P2 As New Coord_T_Coord.Coord_XYA  '以1,2向3画的矩形像素的中心  角度X正为0度，逆时针负
                            ' Centre and angle come from GetLine_RegionPoins, given the first two
                            ' clicks and 0.7 of the P2-to-cursor distance.
                            Dim GetP1P2P3P4_Object As New GetP1P2P3P4_FromLine
                            GetP1P2P3P4_Object.GetLine_RegionPoins(Me.PointAdd1, Me.PointAdd2, Me.CogLineSegment_P2P3.Length * LengthAddRatio, XY_ofP1P2)
                            Me.CogRectangleAffine_Object.CenterX = XY_ofP1P2.X
                            Me.CogRectangleAffine_Object.CenterY = XY_ofP1P2.Y
                            ' Sides are the full P1P2 length and 0.7 of the P2-to-cursor length,
                            ' each plus 0.01. Example: |P1P2| of 4 and a cursor 2 from P2 give
                            ' sides 4.01 by 1.41.
                            Dim XY_oflengWid As New Coord_T_Coord.Coord_XY(Me.CogLineSegment_P1P2.Length + 0.01, Me.CogLineSegment_P2P3.Length * LengthAddRatio + 0.01)
                            Me.CogRectangleAffine_Object.SideXLength = XY_oflengWid.X
                            Me.CogRectangleAffine_Object.SideYLength = XY_oflengWid.Y
                            Me.CogRectangleAffine_Object.Rotation = XY_ofP1P2.GetReg_FromCurrentDeg
                            Me.CogRectangleAffine_Object.Visible = True

                        Case 3

                    End Select


                Case DrawType.Circle_3Point
                    Select Case Me.Click_Count
                        Case 1
                            Me.CogLineSegment_P1P2.EndX = mouseX
                            Me.CogLineSegment_P1P2.EndY = mouseY

                        Case 2
                            Me.CogLineSegment_P2P3.EndX = mouseX
                            Me.CogLineSegment_P2P3.EndY = mouseY

                            ' The cursor itself is the third rim point. If the three points are
                            ' collinear or coincident, the circle is hidden rather than left
                            ' showing an earlier result.
                            Dim Point3_Add As New Coord_T_Coord.Coord_XY(mouseX, mouseY)
                            Dim ZouBian_Center_Out_Add As New Coord_T_Coord.Coord_XY
                            Dim R_ofCircle_Add As Double
                            Dim IsRunOk_Add As Boolean
                            Dim EorrMSG_Add As String = ""
                            GetCicle_CenterAndR(Me.PointAdd1, Me.PointAdd2, Point3_Add, ZouBian_Center_Out_Add, R_ofCircle_Add, IsRunOk_Add, EorrMSG_Add)
                            If IsRunOk_Add = True Then
                                Me.CogCircle_Object.CenterX = ZouBian_Center_Out_Add.X
                                Me.CogCircle_Object.CenterY = ZouBian_Center_Out_Add.Y
                                Me.CogCircle_Object.Radius = R_ofCircle_Add
                                Me.CogCircle_Object.Visible = True
                            Else
                                Me.CogCircle_Object.Visible = False
                            End If


                        Case 3

                    End Select
                Case DrawType.Circle_2Point
                    Select Case Me.Click_Count
                        Case 1
                            Me.CogLineSegment_P1P2.EndX = mouseX
                            Me.CogLineSegment_P1P2.EndY = mouseY

                            ' The first click is the centre and the cursor distance is the radius,
                            ' with a floor of 0.1. Example: centre (10,10) and cursor (13,14) give
                            ' radius 5. After the second click the count is 0, so the circle keeps
                            ' the radius of the last move.
                            Me.CogCircle_Object.CenterX = Me.PointAdd1.X
                            Me.CogCircle_Object.CenterY = Me.PointAdd1.Y
                            Dim R_ofCircle_Add As Double = Me.CogLineSegment_P1P2.Length
                            If R_ofCircle_Add < 0.1 Then
                                R_ofCircle_Add = 0.1
                            End If
                            Me.CogCircle_Object.Radius = R_ofCircle_Add
                            Me.CogCircle_Object.Visible = True
                        Case 2

                        Case 3

                    End Select
                Case Else
                    FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("DrawType_Object未知类型", "", True)
            End Select

        End If
    End Sub
    ''' <summary>
    ''' Every mouse button press counts as a click, and its image-space position is stored for the
    ''' current mode. The final click resets the count and hides the guides but leaves the preview
    ''' shape as MouseMove last drew it, so the result matches the cursor position just before that
    ''' click.
    ''' </summary>
    Private Sub CogRecord3PointToRect_MouseDown(sender As Object, e As MouseEventArgs) Handles CogRecord3PointToRect.MouseDown
        Me.Click_Count = Me.Click_Count + 1
        Dim mouseLocation As New Coord_T_Coord.Coord_XY(0, 0)
        Dim TmpTransform2DLinear As CogTransform2DLinear = CogRecord3PointToRect.GetTransform(".", "*")
        TmpTransform2DLinear.MapPoint(e.X, e.Y, mouseLocation.X, mouseLocation.Y)

        Select Case Me.DrawType_Object
            Case DrawType.Rect_3Point, DrawType.Rect_3PointBigger
                Select Case Click_Count
                    Case 1
                        Me.Text = "3点定矩形：等待点击【第1/3】个点"
                        Me.PointAdd1.CopyMyselfXY(mouseLocation)
                        Me.CogLineSegment_P1P2.Visible = True
                        Me.CogLineSegment_P1P2.StartX = mouseLocation.X
                        Me.CogLineSegment_P1P2.StartY = mouseLocation.Y
                        ' The guide ends 0.01 off its start in X and Y, so it has a nonzero length
                        ' until the first MouseMove sets its end.
                        Me.CogLineSegment_P1P2.EndX = mouseLocation.X + 0.01
                        Me.CogLineSegment_P1P2.EndY = mouseLocation.Y + 0.01

                        ' A new first click hides the previous result, so OK reports nothing until
                        ' a new rectangle is previewed.
                        Me.CogRectangleAffine_Object.Visible = False

                    Case 2
                        Me.Text = "3点定矩形：等待点击【第2/3】个点"
                        Me.PointAdd2.CopyMyselfXY(mouseLocation)
                        Me.CogLineSegment_P2P3.Visible = True
                        Me.CogLineSegment_P2P3.StartX = mouseLocation.X
                        Me.CogLineSegment_P2P3.StartY = mouseLocation.Y
                        Me.CogLineSegment_P2P3.EndX = mouseLocation.X + 0.01
                        Me.CogLineSegment_P2P3.EndY = mouseLocation.Y + 0.01

                    Case 3
                        Me.Text = "3点定矩形：等待点击【第3/3】个点"
                        Me.PointAdd3.CopyMyselfXY(mouseLocation)
                        ' The shape is finished here; the next press starts over as click 1.
                        Me.Click_Count = 0
                        Me.CogLineSegment_P2P3.Visible = False
                        Me.CogLineSegment_P1P2.Visible = False

                End Select

            Case DrawType.Circle_3Point
                Select Case Click_Count
                    Case 1
                        Me.Text = "3点定圆：等待点击【第1/3】个点"
                        Me.PointAdd1.CopyMyselfXY(mouseLocation)
                        Me.CogLineSegment_P1P2.Visible = True
                        Me.CogLineSegment_P1P2.StartX = mouseLocation.X
                        Me.CogLineSegment_P1P2.StartY = mouseLocation.Y
                        Me.CogLineSegment_P1P2.EndX = mouseLocation.X + 0.01
                        Me.CogLineSegment_P1P2.EndY = mouseLocation.Y + 0.01

                        ' Hides the previous circle, so OK reports nothing until MouseMove
                        ' previews a new one.
                        Me.CogCircle_Object.Visible = False

                    Case 2
                        Me.Text = "3点定圆：等待点击【第2/3】个点"
                        Me.PointAdd2.CopyMyselfXY(mouseLocation)
                        Me.CogLineSegment_P2P3.Visible = True
                        Me.CogLineSegment_P2P3.StartX = mouseLocation.X
                        Me.CogLineSegment_P2P3.StartY = mouseLocation.Y
                        Me.CogLineSegment_P2P3.EndX = mouseLocation.X + 0.01
                        Me.CogLineSegment_P2P3.EndY = mouseLocation.Y + 0.01

                    Case 3
                        Me.Text = "3点定圆：等待点击【第3/3】个点"
                        Me.PointAdd3.CopyMyselfXY(mouseLocation)
                        ' The shape is finished here; the next press starts over as click 1.
                        Me.Click_Count = 0
                        Me.CogLineSegment_P2P3.Visible = False
                        Me.CogLineSegment_P1P2.Visible = False

                End Select
            Case DrawType.Circle_2Point
                Select Case Click_Count
                    Case 1
                        Me.Text = "2点定圆：等待点击【第1/2】个点"
                        Me.PointAdd1.CopyMyselfXY(mouseLocation)
                        Me.CogLineSegment_P1P2.Visible = True
                        Me.CogLineSegment_P1P2.StartX = mouseLocation.X
                        Me.CogLineSegment_P1P2.StartY = mouseLocation.Y
                        Me.CogLineSegment_P1P2.EndX = mouseLocation.X + 0.01
                        Me.CogLineSegment_P1P2.EndY = mouseLocation.Y + 0.01

                        Me.CogCircle_Object.Visible = False

                    Case 2
                        Me.Text = "2点定圆：等待点击【第2/2】个点"
                        Me.PointAdd2.CopyMyselfXY(mouseLocation)
                        ' The second click finishes the circle, and the count goes back to 0 for a
                        ' new centre.
                        Me.Click_Count = 0
                        Me.CogLineSegment_P2P3.Visible = False
                        Me.CogLineSegment_P1P2.Visible = False
                    Case 3

                End Select
            Case Else
                FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("DrawType_Object未知类型", "", True)
        End Select
    End Sub
    ''' <summary>
    ''' Solves the two perpendicular-bisector equations A·x+B·y=C for P1 and P2 and D·x+E·y=F for P2
    ''' and P3 by Cramer's rule. The radius is the distance from the centre to P1. Example: P1
    ''' (0,0), P2 (2,0), P3 (0,2) give centre (1,1) and a radius of about 1.414.
    ''' </summary>
    Private Sub GetCicle_CenterAndR(ByVal Point1_in As Coord_T_Coord.Coord_XY, ByVal Point2_in As Coord_T_Coord.Coord_XY, ByVal Point3_in As Coord_T_Coord.Coord_XY,
                          ByRef Center_Out As Coord_T_Coord.Coord_XY, ByRef R_ofCircle As Double, ByRef IsRunOk As Boolean, ByRef EorrMSG As String)
        Dim A, B, C, D, E, F As Double

        A = 2 * (Point2_in.X - Point1_in.X)
        B = 2 * (Point2_in.Y - Point1_in.Y)
        C = Point2_in.X * Point2_in.X + Point2_in.Y * Point2_in.Y - Point1_in.X * Point1_in.X - Point1_in.Y * Point1_in.Y
        D = 2 * (Point3_in.X - Point2_in.X)
        E = 2 * (Point3_in.Y - Point2_in.Y)
        F = Point3_in.X * Point3_in.X + Point3_in.Y * Point3_in.Y - Point2_in.X * Point2_in.X - Point2_in.Y * Point2_in.Y
        ' Only an exactly zero determinant is rejected; nearly collinear points pass and give a
        ' very large circle. On failure Center_Out and R_ofCircle are left as they were.
        If B * D - E * A = 0 Then
            IsRunOk = False
            EorrMSG = "3个点共线 或重合"
            Return
        End If
        IsRunOk = True
        Center_Out.X = (B * F - E * C) / (B * D - E * A)
        Center_Out.Y = (D * C - A * F) / (B * D - E * A)
        R_ofCircle = Math.Sqrt((Center_Out.X - Point1_in.X) * (Center_Out.X - Point1_in.X) + (Center_Out.Y - Point1_in.Y) * (Center_Out.Y - Point1_in.Y))

    End Sub
    ''' <summary>
    ''' Places a third corner for the live rectangle on the perpendicular to P1P2 through P2. It
    ''' lies LineLong, three times the segment's length, away from P2, on the same side of P1P2 as
    ''' the segment's end. It then runs GetRcetPram to fill Point4.
    ''' </summary>
    Private Sub Get_P4(ByVal Point1 As Coord_T_Coord.Coord_XY, ByVal Point2 As Coord_T_Coord.Coord_XY, ByVal CogLineSegment_P2P3_in As CogLineSegment,
                       ByRef Point3 As Coord_T_Coord.Coord_XY, ByRef Point4 As Coord_T_Coord.Coord_XY)
        '算法1:根据p1,p2,p3  求p4，并进矩形拟合，求角度，求像素大小,
        '思路：-求p4与p2的关系（以P1+P2为大边），求出 p4=> p2(x,y) ->p4
        '1. 先求p4 p2的关系： f(x)=alise*x+b
        Dim x1 As Double = Point1.X
        Dim x2 As Double = Point2.X
        Dim x3 As Double
        Dim y1 As Double = Point1.Y
        Dim y2 As Double = Point2.Y
        Dim y3 As Double

        Dim LineLong As Double = CogLineSegment_P2P3_in.Length * 3
        ' Cross product of P1P2 and the vector from P1 to the segment's end; its sign tells which
        ' side of the line through P1 and P2 the cursor is on.
        Dim AreaPlusMIns As Double = (x2 - x1) * (CogLineSegment_P2P3_in.EndY - y1) - (y2 - y1) * (CogLineSegment_P2P3_in.EndX - x1)
        ' The 0.001 added to each denominator keeps both slopes finite when P1P2 is vertical or
        ' horizontal. For a horizontal P1P2 the perpendicular slope becomes -1000.
        Dim P1P2SlopeRate As Double = (y2 - y1) / (x2 - x1 + 0.001)
        Dim P1P2VerticalSlopeRate As Double = -1 / (P1P2SlopeRate + 0.001)

        ' The first branch steps to smaller x along the perpendicular. That lies on the side of
        ' sign (y2−y1) − (x2−x1)·P1P2VerticalSlopeRate, which flips with the direction of P1P2, so
        ' the cross product is taken times it.
        If AreaPlusMIns * ((y2 - y1) - (x2 - x1) * P1P2VerticalSlopeRate) > 0 Then  '在高的下方
            ' Both branches reduce to x2 ∓ LineLong/√(1+m²), with m the perpendicular slope, so
            ' the step along the perpendicular has length LineLong. Example: P1 (0,0), P2 (4,0),
            ' cursor (4,1) give m = -1000, the first branch, and P3 near (3.997, 3.0).
            x3 = (x2 + x2 * P1P2VerticalSlopeRate ^ 2 - Math.Sqrt(LineLong ^ 2 + LineLong ^ 2 * P1P2VerticalSlopeRate ^ 2)) / (1 + P1P2VerticalSlopeRate ^ 2)
        Else
            x3 = (x2 + x2 * P1P2VerticalSlopeRate ^ 2 + Math.Sqrt(LineLong ^ 2 + LineLong ^ 2 * P1P2VerticalSlopeRate ^ 2)) / (1 + P1P2VerticalSlopeRate ^ 2)
        End If
        y3 = P1P2VerticalSlopeRate * (x3 - x2) + y2

        '2.求出点3坐标
        Point3.X = x3
        Point3.Y = y3
        Dim RectCenter_AngleDegP3_To_P2_in As New Coord_T_Coord.Coord_XYA
        Dim RectSize As New Coord_T_Coord.Coord_XY
        Dim IsRunOK As Boolean
        Dim EorrStri As String = ""
        GetRcetPram(Point1, Point2, Point3, RectCenter_AngleDegP3_To_P2_in, RectSize, Point4, IsRunOK, EorrStri)

    End Sub
    Private Sub btSetOK_Click(sender As Object, e As EventArgs) Handles btSetOK.Click
        Me.DrawResult_0AllNG_1RectOK_2CircleOK = 0
        ' Reports whichever shape is visible. If both were visible the circle would win, because
        ' it is checked last.
        If Me.CogRectangleAffine_Object.Visible = True Then
            Me.DrawResult_0AllNG_1RectOK_2CircleOK = 1
        End If
        If Me.CogCircle_Object.Visible = True Then
            Me.DrawResult_0AllNG_1RectOK_2CircleOK = 2
        End If
        ' Ending the modal dialog through DialogResult hides the form without disposing it, so the
        ' instance and its graphics stay alive for the caller to read and for the next
        ' ShowForm_King call, and the opener is enabled again.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        ' Cancel reports 0 whatever is drawn and ends the dialog.
        Me.DrawResult_0AllNG_1RectOK_2CircleOK = 0
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Form3PointToRect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' A modal dialog closed with the X button ends like cancel and is hidden, not disposed.
        ' Shown modeless, closing is cancelled and the form hidden. DrawResult keeps the 0 set in
        ' ShowForm_King unless confirm already ran.
        If Not Me.Modal Then
            e.Cancel = True 'canncel 设置为true则窗体不关闭，仍可操作
            Me.Hide()
        End If
    End Sub
End Class
