' Lays an interactive correction shape over a VisionPro record display and turns how far the user
' moves it into a position and angle offset. The shape is a circle, an affine rectangle, or an
' arrowed line segment with two circles on its end point, and DrawType decides which one is shown
' and which one the move, rotate and resize calls act on. The constructor docks a
' FormOffsetControl into a host form and wires its buttons to those calls, using the step size
' picked on its radio buttons. Callers pick a shape with a Select method, record the reference
' with SetSoureCoord, let the user drag or nudge the shape, then read the offset from
' GetRectangleEorrCoord. Nudges and reported offsets pass through the same DOF_K scale, axis swap
' and direction flags, so each nudge is reported back in the units it was given.
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro
Imports Cognex.VisionPro.Caliper
Imports System
Imports System.Math
Public Module WeiTiaoModule
    '----------------------------------|
    '------------图形校正使用----------|
    '----------------------------------|
    '-----------------变量定义---------------

    '-----------------变量定义---------------
    Public Enum DrawTypeEnum
        ''' <summary>
        ''' Shape kinds that DrawType can hold; UnKnow means no shape is active, and every move,
        ''' resize and offset call then shows a message and changes nothing.
        ''' </summary>
        CogCircle
        CogRectangleAffine
        LineSegment
        UnKnow
    End Enum

    ''' <summary>
    ''' Owns the overlay graphics on one CogRecordDisplay and the docked offset control, and keeps
    ''' the reference and current pose between SetSoureCoord and GetRectangleEorrCoord.
    ''' </summary>
    Public Class RepairCoordTemp
        '-----------------变量定义---------------
        Public CogDisplayF1 As Cognex.VisionPro.CogRecordDisplay '图形显示控件
        Public FormOffsetControl_Object As FormOffsetControl = New FormOffsetControl '加载的偏差控件对象
        Private IsSetFormOffsetControl As Boolean = False '控件是否已加载到Form窗口
        '-----------------变量定义---------------

        '-----------------窗体全局函数---------------
        Private WithEvents PositionCircle As Cognex.VisionPro.CogCircle
        ''' <summary>
        ''' The shape fields are declared WithEvents so the Changed handlers below can show or hide
        ''' the offset control and keep the end-point circles pinned.
        ''' </summary>
        Private WithEvents PositionRectangle As Cognex.VisionPro.CogRectangleAffine
        Private WithEvents PositionLineSegment As Cognex.VisionPro.CogLineSegment
        ''' <summary>
        ''' Both marker circles are created with the instance; IntionLineSegment sets their size and
        ''' colour and adds them to the display the first time it builds the segment.
        ''' </summary>
        Private WithEvents PositionLineSegmentCircle1 As Cognex.VisionPro.CogCircle = New Cognex.VisionPro.CogCircle
        Private WithEvents PositionLineSegmentCircle2 As Cognex.VisionPro.CogCircle = New Cognex.VisionPro.CogCircle

        ''' <summary>
        ''' Reference pose captured by SetSoureCoord, rounded to four decimals, in display units and
        ''' degrees; the circle case never writes OldAngle_Deg, so it keeps whatever an earlier
        ''' rectangle or segment capture left there.
        ''' </summary>
        Private OldX As Double '计算用旧的数据
        Private OldY As Double
        Private OldAngle_Deg As Double
        ''' <summary>
        ''' Current pose captured by GetRectangleEorrCoord with the same rounding; it is subtracted
        ''' from the Old values to give the offset.
        ''' </summary>
        Private NewX As Double '校正用新位置
        Private NewY As Double
        Private NewAngle_Deg As Double
        ''' <summary>
        ''' Chooses which shape the Move, Bigger and Smaller calls change and which one the offset
        ''' is read from; only the Select methods change it.
        ''' </summary>
        Private DrawType As DrawTypeEnum = DrawTypeEnum.UnKnow '图形类型定义
        '-----------------窗体全局函数---------------
        '-----------------可外部修改的参数----------
        Public DOF_K_Inside As Double '画布DOF与QR码显示DOF的比例
        ''' <summary>
        ''' The swap and sign flags are applied in MoveX/MoveY and M_X/M_Y/M_A_Inside, and applied
        ''' again in GetRectangleEorrCoord, so the two effects cancel in the reported offset.
        ''' </summary>
        Private HC_IsExChangAxisXY_Inside As Boolean = False '是否交换XY轴
        Private HC_IsAxisXDirInventInside As Boolean = False '是否X轴方向取反
        Private HC_IsAxisYDirInventInside As Boolean = False '是否Y轴方向取反
        Private HC_IsAxisADirInventInside As Boolean = False '是否角度方向取反

        ''' <summary>
        ''' Stores the display and the scaling and axis options, docks and wires the offset control,
        ''' then builds all three shapes hidden, so later Select and Hide calls find non-null
        ''' graphics.
        ''' </summary>
        Sub New(ByVal CogDisplay As Cognex.VisionPro.CogRecordDisplay, ByVal OffsetControlIsInWahteForm As Form, ByVal OffsetControl_Location As System.Drawing.Point, ByVal DOF_K As Double, ByVal IsExChangAxisXY As Boolean, ByVal IsDirInvent_X As Boolean, ByVal IsDirInvent_Y As Boolean, ByVal IsDirInvent_A As Boolean) '初始化
            '-----------------初始化变量---------------
            Me.CogDisplayF1 = CogDisplay
            ' Stores the reciprocal, so DOF_K = 2 gives 0.5: a 0.05 nudge moves the shape 0.025
            ' display units, and the offset read back is 0.025 / 0.5 = 0.05.
            Me.DOF_K_Inside = 1 / DOF_K
            Me.HC_IsExChangAxisXY_Inside = IsExChangAxisXY

            Me.HC_IsAxisXDirInventInside = IsDirInvent_X
            Me.HC_IsAxisYDirInventInside = IsDirInvent_Y
            Me.HC_IsAxisADirInventInside = IsDirInvent_A

            ' The flag starts False on each new instance, so each constructed object docks and
            ' wires its own control once.
            If IsSetFormOffsetControl = False Then
                IsSetFormOffsetControl = True
                FormOffsetControl_Object.Hide()
                FormOffsetControl_Object.Visible = False
                ' The control is hidden before it is added to the host form; it only appears when
                ' one of the shapes becomes selected (see the Changed handlers).
                OffsetControlIsInWahteForm.Controls.Add(FormOffsetControl_Object)
                FormOffsetControl_Object.Location = OffsetControl_Location
                FormOffsetControl_Object.BringToFront()

                ' Puts the panel at the control's top-left corner and in front of the other child
                ' controls.
                FormOffsetControl_Object.pnelMoveRecordBt.Location = New Drawing.Point(0, 0)
                FormOffsetControl_Object.pnelMoveRecordBt.BringToFront()

                ' Each button steps by the size from GetOffset at the moment of the click; the
                ' size, move and angle buttons all act on the shape picked by DrawType.
                AddHandler FormOffsetControl_Object.bt_BiggerRL.Click, AddressOf Me.bt_BiggerRL_Click
                AddHandler FormOffsetControl_Object.bt_BiggerUD.Click, AddressOf Me.bt_BiggerUD_Click
                AddHandler FormOffsetControl_Object.bt_SmallerUD.Click, AddressOf Me.bt_SmallerUD_Click
                AddHandler FormOffsetControl_Object.bt_SmallerLR.Click, AddressOf Me.bt_SmallerLR_Click
                AddHandler FormOffsetControl_Object.btUp.Click, AddressOf Me.btUp_Click
                AddHandler FormOffsetControl_Object.btDown.Click, AddressOf Me.btDown_Click
                AddHandler FormOffsetControl_Object.btLeft.Click, AddressOf Me.btLeft_Click
                AddHandler FormOffsetControl_Object.btRight.Click, AddressOf Me.btRight_Click
                AddHandler FormOffsetControl_Object.bt_DRL.Click, AddressOf Me.bt_DRL_Click
                AddHandler FormOffsetControl_Object.bt_DLR.Click, AddressOf Me.bt_DLR_Click
                ' Hide takes no arguments, so VB's relaxed delegate binding drops the sender and
                ' event arguments here.
                AddHandler FormOffsetControl_Object.btHide.Click, AddressOf FormOffsetControl_Object.Hide
            End If
            ' Builds the graphics now, so the display already holds them before any Select call.
            Inition_All()
        End Sub

        ''' <summary>
        ''' Safe to call repeatedly: each Intion routine only builds its shape while the field is
        ''' Nothing, so existing shapes keep their current position, size and rotation.
        ''' </summary>
        Private Sub Inition_All()
            '-----------------初始化图形控件--------------- 
            IntionCircle()
            IntionRectangle()
            IntionLineSegment()
        End Sub

        ''' <summary>
        ''' Builds the segment from (-3,-3) to (0,0) with an arrow on the end, then two
        ''' position-only circles centred on the end point; the end point is the tracked position
        ''' and the start point is the pivot used for rotation.
        ''' </summary>
        Private Sub IntionLineSegment()
            '-----------------初始化线段控件---------------
            If PositionLineSegment Is Nothing Then
                PositionLineSegment = New Cognex.VisionPro.CogLineSegment
                ' With these defaults the arrow points from lower-left toward the display origin,
                ' where the circle and rectangle defaults are also centred.
                PositionLineSegment.StartX = -3
                PositionLineSegment.StartY = -3
                PositionLineSegment.EndX = 0
                PositionLineSegment.EndY = 0
                PositionLineSegment.Color = CogColorConstants.Red

                PositionLineSegment.Interactive = True
                PositionLineSegment.GraphicDOFEnable = CogLineSegmentDOFConstants.All
                '初始时线段控件隐藏
                Dim a = CogDisplayF1.InteractiveGraphics.FindItem("PositionLineSegment", CogDisplayZOrderConstants.Back)
                ' FindItem returns -1 when no graphic is stored under this group name; otherwise
                ' the old entry is removed first, so the display never keeps two graphics under
                ' one name.
                If a = -1 Then
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegment, "PositionLineSegment", True)
                Else
                    CogDisplayF1.InteractiveGraphics.Remove("PositionLineSegment")
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegment, "PositionLineSegment", True)
                End If
                ' The graphic stays in the display but hidden; the Select methods and SetToDisplay
                ' only toggle Visible.
                PositionLineSegment.Visible = False

                PositionLineSegment.EndPointAdornment = CogLineSegmentAdornmentConstants.PointArrow
                PositionLineSegment.StartPointAdornment = CogLineSegmentAdornmentConstants.PointFilledPool

                ' Circle1 (radius 1, red) and Circle2 (radius 0.5, green) mark the segment's end
                ' point; BiggerRL/BiggerUD resize whichever of them is selected.
                PositionLineSegmentCircle1.CenterX = Me.PositionLineSegment.EndX
                PositionLineSegmentCircle1.CenterY = Me.PositionLineSegment.EndY
                PositionLineSegmentCircle1.Radius = 1
                PositionLineSegmentCircle1.Color = Cognex.VisionPro.CogColorConstants.Red
                PositionLineSegmentCircle1.Interactive = True
                PositionLineSegmentCircle1.GraphicDOFEnable = CogCircleDOFConstants.Position
                '初始时线段控件隐藏
                a = CogDisplayF1.InteractiveGraphics.FindItem("PositionLineSegmentCircle1", CogDisplayZOrderConstants.Back)
                If a = -1 Then
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegmentCircle1, "PositionLineSegmentCircle1", True)
                Else
                    CogDisplayF1.InteractiveGraphics.Remove("PositionLineSegmentCircle1")
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegmentCircle1, "PositionLineSegmentCircle1", True)
                End If
                PositionLineSegmentCircle1.Visible = False

                PositionLineSegmentCircle2.CenterX = Me.PositionLineSegment.EndX
                PositionLineSegmentCircle2.CenterY = Me.PositionLineSegment.EndY
                PositionLineSegmentCircle2.Radius = 0.5
                PositionLineSegmentCircle2.Color = Cognex.VisionPro.CogColorConstants.Green
                PositionLineSegmentCircle2.Interactive = True
                PositionLineSegmentCircle2.GraphicDOFEnable = CogCircleDOFConstants.Position
                '初始时线段控件隐藏
                a = CogDisplayF1.InteractiveGraphics.FindItem("PositionLineSegmentCircle2", CogDisplayZOrderConstants.Back)
                If a = -1 Then
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegmentCircle2, "PositionLineSegmentCircle2", True)
                Else
                    CogDisplayF1.InteractiveGraphics.Remove("PositionLineSegmentCircle2")
                    CogDisplayF1.InteractiveGraphics.Add(PositionLineSegmentCircle2, "PositionLineSegmentCircle2", True)
                End If
                PositionLineSegmentCircle2.Visible = False

            End If
        End Sub
        ''' <summary>
        ''' Builds the circle once at the origin with radius 0.5 and all DOFs enabled, then
        ''' registers it hidden under the name PositionCircle.
        ''' </summary>
        Private Sub IntionCircle()
            '-----------------初始化圆形控件---------------
            If PositionCircle Is Nothing Then
                PositionCircle = New Cognex.VisionPro.CogCircle
                PositionCircle.CenterX = 0
                PositionCircle.CenterY = 0
                PositionCircle.Radius = 0.5
                PositionCircle.Color = Cognex.VisionPro.CogColorConstants.Red
                PositionCircle.Interactive = True
                PositionCircle.GraphicDOFEnable = CogCircleDOFConstants.All
                '初始时圆形控件隐藏
                Dim a = CogDisplayF1.InteractiveGraphics.FindItem("PositionCircle", CogDisplayZOrderConstants.Back)
                If a = -1 Then
                    CogDisplayF1.InteractiveGraphics.Add(PositionCircle, "PositionCircle", True)
                Else
                    CogDisplayF1.InteractiveGraphics.Remove("PositionCircle")
                    CogDisplayF1.InteractiveGraphics.Add(PositionCircle, "PositionCircle", True)
                End If
                PositionCircle.Visible = False

            End If
        End Sub
        ''' <summary>
        ''' Builds a 4 by 1.2 rectangle at the origin, registers it hidden, and allows only
        ''' position, rotation and size to be dragged.
        ''' </summary>
        Private Sub IntionRectangle()
            '-----------------初始化矩形控件---------------
            If PositionRectangle Is Nothing Then
                PositionRectangle = New Cognex.VisionPro.CogRectangleAffine
                PositionRectangle.CenterX = 0
                PositionRectangle.CenterY = 0
                PositionRectangle.SideXLength = 4
                PositionRectangle.SideYLength = 1.2
                PositionRectangle.Color = Cognex.VisionPro.CogColorConstants.Red
                PositionRectangle.Interactive = True
                ' Skew is left out of the enabled DOFs, so dragging keeps the rectangle's corners
                ' at right angles.
                PositionRectangle.GraphicDOFEnable = CogRectangleAffineDOFConstants.Position Or CogRectangleAffineDOFConstants.Rotation Or CogRectangleAffineDOFConstants.Size
                '初始时矩形控件隐藏
                Dim a = CogDisplayF1.InteractiveGraphics.FindItem("PositionRectangle", CogDisplayZOrderConstants.Back)
                If a = -1 Then
                    CogDisplayF1.InteractiveGraphics.Add(PositionRectangle, "PositionRectangle", True)
                Else
                    CogDisplayF1.InteractiveGraphics.Remove("PositionRectangle")
                    CogDisplayF1.InteractiveGraphics.Add(PositionRectangle, "PositionRectangle", True)
                End If
                PositionRectangle.Visible = False
            End If
        End Sub
        ''' <summary>
        ''' Shows the segment with both marker circles and hides the others; it relies on the circle
        ''' and rectangle already existing, which the constructor guarantees.
        ''' </summary>
        Public Sub SelectLineSegment()
            '-----------------选中线段控件--------------- 
            IntionLineSegment()
            PositionCircle.Visible = False
            PositionRectangle.Visible = False
            ' Switching shape kind does not reset positions: each shape keeps where it was last
            ' left until SetCenterToDisplay is called.
            PositionLineSegment.Visible = True
            PositionLineSegmentCircle1.Visible = True
            PositionLineSegmentCircle2.Visible = True
            DrawType = DrawTypeEnum.LineSegment
        End Sub
        ''' <summary>
        ''' Shows only the circle and makes it the target of moves, resizes and offset reads.
        ''' </summary>
        Public Sub SelectCircle()
            '-----------------选中圆形控件---------------
            Inition_All()
            PositionCircle.Visible = True
            PositionRectangle.Visible = False
            PositionLineSegment.Visible = False
            PositionLineSegmentCircle1.Visible = False
            PositionLineSegmentCircle2.Visible = False
            DrawType = DrawTypeEnum.CogCircle
        End Sub
        Public Sub SelectRectangle()
            '-----------------选中矩形控件---------------
            Inition_All()
            PositionCircle.Visible = False
            PositionRectangle.Visible = True
            PositionLineSegment.Visible = False
            PositionLineSegmentCircle1.Visible = False
            PositionLineSegmentCircle2.Visible = False
            DrawType = DrawTypeEnum.CogRectangleAffine
        End Sub
        ''' <summary>
        ''' Hides every shape and sets DrawType to UnKnow, so later moves and offset reads show the
        ''' "no shape chosen" message instead of acting.
        ''' </summary>
        Public Sub SelectNothing()
            '-----------------不选择任何控件---------------
            Inition_All()
            PositionCircle.Visible = False
            PositionRectangle.Visible = False
            PositionLineSegment.Visible = False
            PositionLineSegmentCircle1.Visible = False
            PositionLineSegmentCircle2.Visible = False
            DrawType = DrawTypeEnum.UnKnow
        End Sub
        ''' <summary>
        ''' Only hides the graphics; DrawType is kept, so SetToDisplay can show the same shape
        ''' again.
        ''' </summary>
        Public Sub Hide_All()
            '-----------------隐藏图形控件--------------- 
            PositionCircle.Visible = False
            PositionRectangle.Visible = False
            PositionLineSegment.Visible = False
            PositionLineSegmentCircle1.Visible = False
            PositionLineSegmentCircle2.Visible = False
        End Sub


        ''' <summary>
        ''' Makes the active shape visible again without moving it; it returns False with a message
        ''' when no shape kind is chosen, and SetCenterToDisplay relies on this result.
        ''' </summary>
        Public Function SetToDisplay() As Boolean
            '-----------------显示图形到控件--------------- 
            If PositionCircle Is Nothing Or PositionRectangle Is Nothing Or PositionLineSegment Is Nothing Then
                MessageBox.Show("请先选择图形")
                Return False
            End If
            ' Recreates any shape field that is still Nothing before the Select Case uses it.
            Inition_All()
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    PositionCircle.Visible = True
                Case DrawTypeEnum.CogRectangleAffine
                    PositionRectangle.Visible = True
                Case DrawTypeEnum.LineSegment
                    PositionLineSegment.Visible = True
                    PositionLineSegmentCircle1.Visible = True
                    PositionLineSegmentCircle2.Visible = True
                Case Else
                    MessageBox.Show("未选择图形类型！")
                    Return False
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Returns every shape to its starting pose, not only the active one, but does nothing
        ''' unless SetToDisplay succeeded.
        ''' </summary>
        Public Sub SetCenterToDisplay()
            '-----------------设置中心点显示坐标--------------- 
            If SetToDisplay() = False Then
                Exit Sub
            End If
            ' These values match the Intion defaults; the rectangle's rotation is also cleared
            ' here, while the segment's angle is reset through its end points.
            PositionCircle.CenterX = 0
            PositionCircle.CenterY = 0
            PositionCircle.Radius = 0.5

            PositionRectangle.CenterX = 0
            PositionRectangle.CenterY = 0
            PositionRectangle.SideXLength = 4
            PositionRectangle.SideYLength = 1.2
            PositionRectangle.Rotation = 0

            PositionLineSegment.StartX = -3
            PositionLineSegment.StartY = -3
            PositionLineSegment.EndX = 0
            PositionLineSegment.EndY = 0

            ' Re-centres the marker circles because the end point was just reset.
            PositionLineSegmentCircle1.CenterX = Me.PositionLineSegment.EndX
            PositionLineSegmentCircle1.CenterY = Me.PositionLineSegment.EndY
            PositionLineSegmentCircle1.Radius = 1

            PositionLineSegmentCircle2.CenterX = Me.PositionLineSegment.EndX
            PositionLineSegmentCircle2.CenterY = Me.PositionLineSegment.EndY
            PositionLineSegmentCircle2.Radius = 0.5

        End Sub

        ''' <summary>
        ''' Records the reference pose that GetRectangleEorrCoord subtracts from; call it after
        ''' placing the shape and before the user adjusts it.
        ''' </summary>
        Public Sub SetSoureCoord()
            '-----------------设置源始坐标-----------------
            Inition_All()
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    ' Formatting with "0.0000" and assigning the string back to a Double rounds to
                    ' four decimals, e.g. 1.234567 is stored as 1.2346; the conversion follows the
                    ' current culture's number format.
                    OldX = PositionCircle.CenterX.ToString("0.0000")
                    OldY = PositionCircle.CenterY.ToString("0.0000")
                Case DrawTypeEnum.CogRectangleAffine
                    OldX = PositionRectangle.CenterX.ToString("0.0000")
                    OldY = PositionRectangle.CenterY.ToString("0.0000")
                    ' Rectangle rotation is kept in radians, so 0.5236 rad is stored as 30.0000
                    ' degrees.
                    OldAngle_Deg = (PositionRectangle.Rotation * 180 / PI).ToString("0.0000")
                Case DrawTypeEnum.LineSegment
                    OldX = PositionLineSegment.EndX.ToString("0.0000")
                    OldY = PositionLineSegment.EndY.ToString("0.0000")
                    ' For the segment the tracked point is the arrow end, not the start or the
                    ' midpoint, and the angle is the segment's own rotation.
                    OldAngle_Deg = ChangAngleRegToDeg(PositionLineSegment.Rotation).ToString("0.0000")
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select
        End Sub
        ''' <summary>
        ''' Gives the active shape's move since SetSoureCoord in caller units, with the axis swap
        ''' and direction flags undone, and the angle change in degrees; when no shape kind is
        ''' chosen it shows a message and leaves all three ByRef outputs unchanged.
        ''' </summary>
        Public Sub GetRectangleEorrCoord(ByRef Eorr_X As Double, ByRef Eorr_Y As Double, ByRef Eorr_A As Double)
            '-----------------获取偏差坐标-----------------
            Dim Eorr_X_Temp As Double
            Dim Eorr_Y_Temp As Double
            Dim Eorr_A_Temp As Double

            ' Recreates missing shapes, so reads made before any Select call do not hit Nothing.
            Inition_All()
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    NewX = PositionCircle.CenterX.ToString("0.0000")
                    NewY = PositionCircle.CenterY.ToString("0.0000")
                    ' A circle has no angle, so its angle offset is always 0 and OldAngle_Deg is
                    ' not used.
                    Eorr_A_Temp = 0
                Case DrawTypeEnum.CogRectangleAffine
                    NewX = PositionRectangle.CenterX.ToString("0.0000")
                    NewY = PositionRectangle.CenterY.ToString("0.0000")
                    NewAngle_Deg = (PositionRectangle.Rotation * 180 / PI).ToString("0.0000")
                    ' The difference is taken as is, with no wrapping, and is not scaled by DOF_K,
                    ' because angle moves are not scaled either.
                    Eorr_A_Temp = (NewAngle_Deg - OldAngle_Deg).ToString("0.0000")
                Case DrawTypeEnum.LineSegment
                    NewX = PositionLineSegment.EndX.ToString("0.0000")
                    NewY = PositionLineSegment.EndY.ToString("0.0000")
                    NewAngle_Deg = ChangAngleRegToDeg(PositionLineSegment.Rotation).ToString("0.0000")
                    Eorr_A_Temp = (NewAngle_Deg - OldAngle_Deg).ToString("0.0000")
                Case Else
                    MessageBox.Show("未选择图形类型！")
                    Exit Sub
            End Select
            ' Differences of values that were already rounded to four decimals, so after dividing
            ' by DOF_K_Inside the resolution is 0.0001 / DOF_K_Inside, e.g. 0.0002 when DOF_K = 2.
            Eorr_X_Temp = (NewX - OldX)
            Eorr_Y_Temp = (NewY - OldY)
            '''''''''将 Eorr_X_Temp,Eorr_Y_Temp 可能与实际坐标值设置一样比例
            Eorr_X_Temp = (Eorr_X_Temp) / DOF_K_Inside
            Eorr_Y_Temp = (Eorr_Y_Temp) / DOF_K_Inside
            '--------------
            '调整XY坐标轴标系
            Dim x_KX As Integer = 1
            Dim x_KY As Integer = 1
            ' The same sign flags as in M_X_Inside/M_Y_Inside are applied again; since (-1) * (-1)
            ' = 1, a flipped step comes back with its original sign.
            If HC_IsAxisXDirInventInside = True Then
                x_KX = -1
            End If
            If HC_IsAxisYDirInventInside = True Then
                x_KY = -1
            End If
            ' MoveX and MoveY swap the axes when HC_IsExChangAxisXY_Inside is set, so the swap is
            ' undone here: MoveX steps, which moved the shape along Y, come back in Eorr_X.
            If HC_IsExChangAxisXY_Inside = True Then
                Eorr_X = x_KY * (Eorr_Y_Temp)
                Eorr_Y = x_KX * (Eorr_X_Temp)
            Else
                Eorr_X = x_KX * (Eorr_X_Temp)
                Eorr_Y = x_KY * (Eorr_Y_Temp)
            End If
            ' M_A_Inside flips the step when HC_IsAxisADirInventInside is set, so the angle is
            ' flipped back here as X and Y are: a +1 degree step rotates the shape by -1 degree
            ' and is reported as +1.
            Eorr_A = If(HC_IsAxisADirInventInside, -Eorr_A_Temp, Eorr_A_Temp)
        End Sub
        ''' <summary>
        ''' Shows the offset control while the circle is selected and hides it otherwise; Changed
        ''' fires on any property change, selection included.
        ''' </summary>
        Private Sub PositionCircle_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles PositionCircle.Changed
            If PositionCircle.Selected = True Then
                FormOffsetControl_Object.Visible = True
            Else
                FormOffsetControl_Object.Visible = False
            End If
        End Sub

        Private Sub PositionRectangle_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles PositionRectangle.Changed
            If PositionRectangle.Selected = True Then
                FormOffsetControl_Object.Visible = True
            Else
                FormOffsetControl_Object.Visible = False
            End If
        End Sub

        ''' <summary>
        ''' Shared by the segment and both marker circles, so selecting any of the three shows the
        ''' control.
        ''' </summary>
        Private Sub PositionLineSegment_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles PositionLineSegment.Changed, PositionLineSegmentCircle1.Changed, PositionLineSegmentCircle2.Changed
            If PositionLineSegment.Selected = True Or PositionLineSegmentCircle1.Selected = True Or PositionLineSegmentCircle2.Selected = True Then
                FormOffsetControl_Object.Visible = True
            Else
                FormOffsetControl_Object.Visible = False
            End If
            ' Snaps both circles back onto the arrow end after every change; a circle the user
            ' drags is therefore pulled back onto the segment end when its own Changed event runs.
            PositionLineSegmentCircle1.CenterX = Me.PositionLineSegment.EndX
            PositionLineSegmentCircle1.CenterY = Me.PositionLineSegment.EndY
            PositionLineSegmentCircle2.CenterX = Me.PositionLineSegment.EndX
            PositionLineSegmentCircle2.CenterY = Me.PositionLineSegment.EndY
        End Sub

#Region "手动轮廓控制函数"
        ''' <summary>
        ''' Steps the active shape along its horizontal axis, or along its vertical axis when the XY
        ''' swap is set, in caller units; with IsMoveLineStartPoint the segment's start moves too,
        ''' so it slides without turning.
        ''' </summary>
        Public Sub MoveX(ByVal Distance_In As Double, ByVal IsMoveLineStartPoint As Boolean)
            '-----------------轮廓移动--------------- 
            If HC_IsExChangAxisXY_Inside = True Then
                M_Y_Inside(Distance_In, IsMoveLineStartPoint)
            Else
                M_X_Inside(Distance_In, IsMoveLineStartPoint)
            End If
        End Sub
        Public Sub MoveY(ByVal Distance_In As Double, ByVal IsMoveLineStartPoint As Boolean)
            '-----------------轮廓移动--------------- 
            If HC_IsExChangAxisXY_Inside = True Then
                M_X_Inside(Distance_In, IsMoveLineStartPoint)
            Else
                M_Y_Inside(Distance_In, IsMoveLineStartPoint)
            End If
        End Sub
        ''' <summary>
        ''' Rotates by a step in degrees; the circle ignores it, the rectangle turns about its
        ''' centre, and the segment's end turns about its start.
        ''' </summary>
        Public Sub MoveA(ByVal Distance_In As Double)
            '-----------------轮廓移动--------------- 
            M_A_Inside(Distance_In)
        End Sub
        ''' <summary>
        ''' Moves the segment's start, which is the pivot used by M_A_Inside; this changes the
        ''' segment's angle and length right away and would throw if the segment had not been built
        ''' yet.
        ''' </summary>
        Public Sub SetAngleMoveCenter_Line(ByVal CenterPoint As Coord_XY)
            PositionLineSegment.StartX = CenterPoint.X
            PositionLineSegment.StartY = CenterPoint.Y
        End Sub
        ''' <summary>
        ''' Scales the caller's step into display units and applies the X direction flag before
        ''' changing the active shape's X.
        ''' </summary>
        Private Sub M_X_Inside(ByVal Distance_In As Double, ByVal IsMoveLineStartPoint As Boolean)
            '-----------------轮廓移动--------------- 
            Dim Distance As Double = Distance_In * DOF_K_Inside
            If HC_IsAxisXDirInventInside = True Then
                Distance = -Distance
            End If
            Inition_All()
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    PositionCircle.CenterX = PositionCircle.CenterX + Distance
                Case DrawTypeEnum.CogRectangleAffine
                    PositionRectangle.CenterX = PositionRectangle.CenterX + Distance
                Case DrawTypeEnum.LineSegment
                    ' By default only the end moves, so the segment's angle changes as well, and
                    ' this shows up as an angle offset in GetRectangleEorrCoord.
                    PositionLineSegment.EndX = PositionLineSegment.EndX + Distance
                    If IsMoveLineStartPoint = True Then
                        PositionLineSegment.StartX = PositionLineSegment.StartX + Distance
                    End If
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select

        End Sub

        ''' <summary>
        ''' Same as M_X_Inside but along Y with the Y direction flag; it does not call Inition_All,
        ''' and relies on the Select methods having built the shapes.
        ''' </summary>
        Private Sub M_Y_Inside(ByVal Distance_In As Double, ByVal IsMoveLineStartPoint As Boolean)
            '-----------------轮廓移动--------------- 
            Dim Distance As Double = Distance_In * DOF_K_Inside
            If HC_IsAxisYDirInventInside = True Then
                Distance = -Distance
            End If
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    PositionCircle.CenterY = PositionCircle.CenterY + Distance
                Case DrawTypeEnum.CogRectangleAffine
                    PositionRectangle.CenterY = PositionRectangle.CenterY + Distance
                Case DrawTypeEnum.LineSegment
                    PositionLineSegment.EndY = PositionLineSegment.EndY + Distance
                    If IsMoveLineStartPoint = True Then
                        PositionLineSegment.StartY = PositionLineSegment.StartY + Distance
                    End If
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select
        End Sub

        ''' <summary>
        ''' The step is taken in degrees and is not scaled by DOF_K_Inside; only its sign follows
        ''' the angle direction flag.
        ''' </summary>
        Private Sub M_A_Inside(ByVal Distance_In As Double)
            '-----------------轮廓移动--------------- 
            Dim Distance As Double = Distance_In
            If HC_IsAxisADirInventInside = True Then
                Distance = -Distance
            End If
            Select Case DrawType
                ' A circle has no orientation, so an angle step changes nothing and shows no
                ' message.
                Case DrawTypeEnum.CogCircle
                Case DrawTypeEnum.CogRectangleAffine
                    ' Converts degrees to radians, so a 1 degree step adds about 0.01745 to
                    ' Rotation.
                    PositionRectangle.Rotation = PositionRectangle.Rotation + Distance * PI / 180
                Case DrawTypeEnum.LineSegment
                    '以起点为中心点 偏移终点
                    Dim Coord_start As Coord_XY = New Coord_XY(PositionLineSegment.StartX, PositionLineSegment.StartY)
                    Dim Coord_end As Coord_XY = New Coord_XY(PositionLineSegment.EndX, PositionLineSegment.EndY)
                    ' Rotates the end point about the start point by the step; the start stays
                    ' fixed, so the segment's length is kept.
                    Dim RotateAngle As Double = ChangAngleDegToReg(Distance)
                    Dim Result As Coord_XY = New Coord_XY
                    '根据公式 x1 = x*Cos a - y *Sin a;y1=x*Sin a + y*Cos a
                    '已知中心点，根据公式 x1 = x*Cos a - y *Sin a+x0（1-cosa)+y0sina;y1=x*Sin a + y*Cos a+y0(1-cosa)-x0sina
                    Result.X = Coord_end.X * Cos(RotateAngle) - Coord_end.Y * Sin(RotateAngle) + Coord_start.X * (1 - Cos(RotateAngle)) + Coord_start.Y * Sin(RotateAngle)
                    Result.Y = Coord_end.X * Sin(RotateAngle) + Coord_end.Y * Cos(RotateAngle) + Coord_start.Y * (1 - Cos(RotateAngle)) - Coord_start.X * Sin(RotateAngle)
                    PositionLineSegment.EndX = Result.X
                    PositionLineSegment.EndY = Result.Y
                    Coord_start = Nothing
                    Coord_end = Nothing
                    Result = Nothing
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select
        End Sub
        ''' <summary>
        ''' Grows the active shape by a step in display units, not scaled by DOF_K: the circle's
        ''' radius, the rectangle's X side, or the radius of whichever segment marker circle is
        ''' selected.
        ''' </summary>
        Public Sub BiggerRL(ByVal Distance_In As Double)
            '-----------------轮廓大小调整---------------
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    PositionCircle.Radius = PositionCircle.Radius + Distance_In
                Case DrawTypeEnum.CogRectangleAffine
                    PositionRectangle.SideXLength = PositionRectangle.SideXLength + Distance_In
                Case DrawTypeEnum.LineSegment
                    ' Select Case True takes the first case that holds, so Circle1 wins if both
                    ' marker circles are selected.
                    Select Case True
                        Case PositionLineSegmentCircle1.Selected
                            PositionLineSegmentCircle1.Radius = PositionLineSegmentCircle1.Radius + Distance_In
                        Case PositionLineSegmentCircle2.Selected
                            PositionLineSegmentCircle2.Radius = PositionLineSegmentCircle2.Radius + Distance_In
                        Case Else
                            MessageBox.Show("要选择其中一个圆形才可以放大 缩小！")
                    End Select
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select
        End Sub
        Public Sub BiggerUD(ByVal Distance_In As Double)
            '-----------------轮廓大小调整---------------
            Select Case DrawType
                Case DrawTypeEnum.CogCircle
                    PositionCircle.Radius = PositionCircle.Radius + Distance_In
                Case DrawTypeEnum.CogRectangleAffine
                    PositionRectangle.SideYLength = PositionRectangle.SideYLength + Distance_In
                Case DrawTypeEnum.LineSegment
                    Select Case True
                        Case PositionLineSegmentCircle1.Selected
                            PositionLineSegmentCircle1.Radius = PositionLineSegmentCircle1.Radius + Distance_In
                        Case PositionLineSegmentCircle2.Selected
                            PositionLineSegmentCircle2.Radius = PositionLineSegmentCircle2.Radius + Distance_In
                        Case Else
                            MessageBox.Show("要选择其中一个圆形才可以放大 缩小！")
                    End Select
                Case Else
                    MessageBox.Show("未选择图形类型！")
            End Select
        End Sub

        ''' <summary>
        ''' Shrinking is the same call with the step negated; for the circle, both the RL and the UD
        ''' versions change the one radius.
        ''' </summary>
        Public Sub SmallerRL(ByVal Distance_In As Double)
            '-----------------轮廓大小调整---------------
            BiggerRL(-Distance_In)
        End Sub
        Public Sub SmallerUD(ByVal Distance_In As Double)
            '-----------------轮廓大小调整---------------
            BiggerUD(-Distance_In)
        End Sub

        ''' <summary>
        ''' Reads the step size from the radio buttons, checked in the order 0.01, 0.05, 1; when
        ''' none is checked it falls back to 0.01.
        ''' </summary>
        Public Function GetOffset() As Double
            '显示控件控值的设定值
            Dim offset As Double
            Select Case True
                Case FormOffsetControl_Object.rb001.Checked
                    offset = 0.01
                Case FormOffsetControl_Object.rb005.Checked
                    offset = 0.05
                Case FormOffsetControl_Object.rb100.Checked
                    offset = 1
                Case Else
                    offset = 0.01
            End Select
            Return offset
        End Function
        '-----------------轮廓大小调整偏差控件-------------------
        Private Sub bt_BiggerRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' The four size buttons use the current radio step; it is taken as display units
            ' because BiggerRL and BiggerUD do not scale it.
            BiggerRL(GetOffset())
        End Sub
        Private Sub bt_BiggerUD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            BiggerUD(GetOffset())
        End Sub
        Private Sub bt_SmallerUD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            SmallerUD(GetOffset())
        End Sub
        Private Sub bt_SmallerLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            SmallerRL(GetOffset())
        End Sub

        '控件值要设置为与QR码切换后的DOF一致
        '-----------------位置调整偏差控件-------------------
        Private Sub btUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' Up and Left send a positive step and Down and Right a negative one; since
            ' IsMoveLineStartPoint is False, the buttons move only the segment's arrow end.
            MoveY(GetOffset(), False)
        End Sub
        Private Sub btDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            MoveY(-GetOffset(), False)
        End Sub
        Private Sub btLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' MoveX still goes through the swap and direction flags, so on screen the shape may
            ' move along Y or the other way.
            MoveX(GetOffset(), False)
        End Sub
        Private Sub btRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            MoveX(-GetOffset(), False)
        End Sub

        '控件值要设置为1度还是0.1度
        '-----------------角度调整偏差控件-------------------
        Private Sub bt_DRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' The angle buttons reuse the same radio step as degrees, so the 1 option turns the
            ' shape one degree per click.
            MoveA(GetOffset())
        End Sub
        Private Sub bt_DLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            MoveA(-GetOffset())
        End Sub
#End Region
    End Class
End Module
