' Draws an adjustable rectangle on a Cognex record display, with a text label, a cross marker and
' two diagonal lines, and converts between its pixel geometry and millimetres through a per-axis
' scale factor. The constructor stores the scale, display and a group name, and attaches a
' floating control to the display's parent. SetInition must then run to size and place the
' rectangle and register it and its companions as named groups in the display's interactive
' graphics. Changed notifications keep the label, cross and floating control in step with
' selection, visibility and movement, and raise MeDragIng or SizeChangEvent to listeners.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.Display
Imports System.Drawing.Drawing2D
Imports Cognex.VisionPro.ImageProcessing
Public Module CVL_RectMoModule
    Public Enum RectMoType
        A = 0
        B = 1
        C = 2
    End Enum
    ''' <summary>
    ''' Every millimetre value is divided by OnePixelIs_HowManyMM_inside to get pixels and
    ''' multiplied to go back, axis by axis. The pixel-geometry helpers use only center and side
    ''' lengths, so any rotation or skew of the affine rectangle is ignored.
    ''' </summary>
    Public Class HC_RectangleMoCVL
        Inherits CogRectangleAffine
        Public MoCvlShowStrign_inside As String
        ''' <summary>
        ''' Built in the constructor as TypeStrig followed by the display string; it makes the
        ''' graphic group names unique per instance, so two instances with equal strings would
        ''' replace each other's graphics.
        ''' </summary>
        Public GroupName As String
        Public RectMoType_inside As RectMoType
        Public cogLable As New CogGraphicLabel
        Public cross As New CogPointMarker '十字架
        Public DisplayIn As CogRecordDisplay


        ''' <summary>
        ''' These defaults are overwritten in the constructor, where NoSelectColor takes the
        ''' caller's ControlColor.
        ''' </summary>
        Dim SelectColor As CogColorConstants = CogColorConstants.Blue
        Dim NoSelectColor As CogColorConstants = CogColorConstants.Red
        Dim CircleWith As Int32 = 4
        Dim CircleRadius As Int32 = 10

        Public IsShowRetangleControl_inside As Boolean
        ''' <summary>
        ''' Field initializers run before the constructor body, so the control already exists when
        ''' the constructor positions it and adds it to the parent.
        ''' </summary>
        Dim RetangleControl_inside As New RetangleControl(Me)


        Private WithEvents LineStaticBackSeeTrig_M1M3 As New CogLineSegment
        Private WithEvents LineStaticBackSeeTrig_M2M4 As New CogLineSegment
        ''' <summary>
        ''' Both diagonals are registered and hidden by SetInition; this is the only place in the
        ''' class that makes them visible again.
        ''' </summary>
        Sub SetLineShow(PointM1 As Point, PointM2 As Point, PointM3 As Point, PointM4 As Point)
            LineStaticBackSeeTrig_M1M3.StartX = PointM1.X
            LineStaticBackSeeTrig_M1M3.StartY = PointM1.Y
            LineStaticBackSeeTrig_M1M3.EndX = PointM3.X
            LineStaticBackSeeTrig_M1M3.EndY = PointM3.Y

            LineStaticBackSeeTrig_M2M4.StartX = PointM2.X
            LineStaticBackSeeTrig_M2M4.StartY = PointM2.Y
            LineStaticBackSeeTrig_M2M4.EndX = PointM4.X
            LineStaticBackSeeTrig_M2M4.EndY = PointM4.Y

            LineStaticBackSeeTrig_M1M3.Visible = True
            LineStaticBackSeeTrig_M1M3.LineWidthInScreenPixels = 4
            LineStaticBackSeeTrig_M1M3.Color = NoSelectColor
            LineStaticBackSeeTrig_M2M4.Visible = True
            LineStaticBackSeeTrig_M2M4.LineWidthInScreenPixels = 4
            LineStaticBackSeeTrig_M2M4.Color = NoSelectColor
        End Sub
        ''' <summary>
        ''' Maps the rectangle center with the display transform between the "*" and "." spaces;
        ''' assigning the mapped values to the Point rounds them to whole numbers.
        ''' </summary>
        Public Function GetLocationInForm() As Point
            Dim PointOut As Point
            Dim MyTransForm2D As CogTransform2DLinear = DisplayIn.GetTransform("*", ".")
            MyTransForm2D.MapPoint(Me.CenterX, Me.CenterY, PointOut.X, PointOut.Y)
            Return PointOut
        End Function

        ''' <summary>
        ''' Takes pixel coordinates; the font is recalculated because its size follows the current
        ''' rectangle width.
        ''' </summary>
        Sub SetTextLocationAndUpdateFont(ByVal PointPixel_In As Point)
            cogLable.SetXYText(PointPixel_In.X, PointPixel_In.Y, cogLable.Text)
            setTextFont()

            cross.X = PointPixel_In.X
            cross.Y = PointPixel_In.Y
        End Sub
        ''' <summary>
        ''' Colours the rectangle, cross and label together; SetInition calls it with NoSelectColor.
        ''' </summary>
        Public Sub SetMeColor(ColorIn As CogColorConstants)
            Me.Color = ColorIn
            cross.Color = ColorIn
            cogLable.Color = ColorIn
        End Sub
        ''' <summary>
        ''' When False, OnChanged cancels the next selection of the rectangle and then sets the flag
        ''' back to True, so only that one selection is blocked.
        ''' </summary>
        Private IsCandBeSelect As Boolean = True
        ''' <summary>
        ''' Passing False gives the thin cyan look and hides the label; passing True restores the
        ''' red look and shows the label only if the rectangle is visible. Each branch also sets
        ''' IsCandBeSelect (False arms the one-time block on selection).
        ''' </summary>
        Public Sub SetEnable(TrueOrFalse As Boolean)
            If Not TrueOrFalse Then
                Me.LineWidthInScreenPixels = 1

                Me.Color = CogColorConstants.Cyan
                cross.LineWidthInScreenPixels = 2
                cross.Color = CogColorConstants.Cyan
                cogLable.Visible = False
                IsCandBeSelect = True
            Else
                Me.LineWidthInScreenPixels = CircleWith

                Me.Color = CogColorConstants.Red
                cross.Color = CogColorConstants.Red
                cross.LineWidthInScreenPixels = 2
                If Me.Visible Then
                    cogLable.Visible = True
                End If
                IsCandBeSelect = False
            End If
        End Sub
        Dim OnePixelIs_HowManyMM_inside As Coord_T_Coord.Coord_XY

        ''' <summary>
        ''' The scale factor is stored before SetMeSize, because SetMeSize divides by it. The
        ''' floating control starts just right of the display's left edge, raised by half its own
        ''' height, and stays hidden until the rectangle is selected.
        ''' </summary>
        Sub New(MoCvlShowStrign_in As String, TypeStrig As String, RectMoType_in As RectMoType, DisplayInPut As CogRecordDisplay, DisplayParent_in As Control, Wight_in As Double, Height_in As Double, ControlColor As CogColorConstants, OnePixelIs_HowManyMM_in As Coord_T_Coord.Coord_XY)
            OnePixelIs_HowManyMM_inside = OnePixelIs_HowManyMM_in
            RectMoType_inside = RectMoType_in
            MoCvlShowStrign_inside = MoCvlShowStrign_in
            GroupName = TypeStrig + MoCvlShowStrign_inside
            cross.SizeInScreenPixels = 5
            DisplayIn = DisplayInPut
            Me.DragLineWidthInScreenPixels = 5
            SetMeSize(Wight_in, Height_in)

            RetangleControl_inside.Location = New Point(DisplayInPut.Location.X + 3, DisplayInPut.Location.Y - RetangleControl_inside.Height / 2)

            DisplayParent_in.Controls.Add(RetangleControl_inside)
            RetangleControl_inside.BringToFront()
            RetangleControl_inside.Visible = False

            NoSelectColor = ControlColor
            SelectColor = CogColorConstants.Blue
            Me.DragColor = CogColorConstants.Blue

            AddHandler Me.Changed, AddressOf OnChanged
            AddHandler Me.Dragging, AddressOf OnDragging
            AddHandler Me.DraggingStopped, AddressOf OnDraggingStopped

        End Sub

        ''' <summary>
        ''' Example: a factor of 0.05 on X and a width of 10 gives SideXLength 10 / 0.05 = 200;
        ''' GetMeSizeMM turns it back into 200 * 0.05 = 10.
        ''' </summary>
        Private Sub SetMeSize(Wight_mm As Double, Height_mm As Double)
            Me.SideXLength = Wight_mm / OnePixelIs_HowManyMM_inside.X
            Me.SideYLength = Height_mm / OnePixelIs_HowManyMM_inside.Y
        End Sub
        Private Function GetMeSizeMM() As Coord_T_Coord.Coord_XY
            Dim SizeMM As New Coord_T_Coord.Coord_XY
            SizeMM.X = Me.SideXLength * OnePixelIs_HowManyMM_inside.X
            SizeMM.Y = Me.SideYLength * OnePixelIs_HowManyMM_inside.Y
            Return SizeMM
        End Function
        Private Sub SetCenter(CenterMM_X As Double, CenterMM_Y As Double)
            Me.CenterX = CenterMM_X / OnePixelIs_HowManyMM_inside.X
            Me.CenterY = CenterMM_Y / OnePixelIs_HowManyMM_inside.Y
        End Sub
        Private Function GetCenterMM() As Coord_T_Coord.Coord_XY
            Dim CenterMM As New Coord_T_Coord.Coord_XY
            CenterMM.X = Me.CenterX * OnePixelIs_HowManyMM_inside.X
            CenterMM.Y = Me.CenterY * OnePixelIs_HowManyMM_inside.Y
            Return CenterMM
        End Function
        ''' <summary>
        ''' The point must be in the same pixel units as the rectangle. Example: center (100,50),
        ''' sides 40 by 20 give the integer rectangle x 80..119, y 40..59, so (119,59) is inside and
        ''' (120,59) is not. Coordinates are rounded to integers when the Rectangle and Point are
        ''' built.
        ''' </summary>
        Public Function IsPointInRectangle_Loncation(Point_LoncationInPic As Coord_T_Coord.Coord_XY) As Boolean
            Dim LoncationPixel As New Coord_T_Coord.Coord_XY
            LoncationPixel.X = Me.CenterX - (Me.SideXLength / 2)
            LoncationPixel.Y = Me.CenterY - (Me.SideYLength / 2)
            Dim RectangleIn As New Rectangle(New Point(LoncationPixel.X, LoncationPixel.Y), New Size(SideXLength, SideYLength))
            Dim PointIn As New Rectangle(New Point(Point_LoncationInPic.X, Point_LoncationInPic.Y), New Size(1, 1))
            If RectangleIn.IntersectsWith(PointIn) Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Returns the upper-left corner in millimetres: the center minus half the size on each
        ''' axis.
        ''' </summary>
        Function GetLocationMM() As Coord_T_Coord.Coord_XY
            Dim LoncationMM As New Coord_T_Coord.Coord_XY
            Dim SizeMM As Coord_T_Coord.Coord_XY = GetMeSizeMM()
            Dim CenterMM As Coord_T_Coord.Coord_XY = GetCenterMM()
            LoncationMM.X = CenterMM.X - SizeMM.X / 2
            LoncationMM.Y = CenterMM.Y - SizeMM.Y / 2
            Return LoncationMM
        End Function
        ''' <summary>
        ''' Same corner as GetLocationMM, but in pixels and rounded to integers by Point;
        ''' SetMeLocation is its inverse.
        ''' </summary>
        Public Function GetMeLocation() As Point
            Dim LoncationPixel As New Point
            LoncationPixel.X = Me.CenterX - (Me.SideXLength / 2)
            LoncationPixel.Y = Me.CenterY - (Me.SideYLength / 2)
            Return LoncationPixel
        End Function

        Public Sub SetMeLocation(Location_in As Point)
            Me.CenterX = Location_in.X + (Me.SideXLength / 2)
            Me.CenterY = Location_in.Y + (Me.SideYLength / 2)

        End Sub

        ''' <summary>
        ''' Y grows downward, so the "up" corners take the smaller Y. The results are written into
        ''' the objects passed in.
        ''' </summary>
        Sub GetMe_4point_XianShu(Point_LeftUp As Coord_T_Coord.Coord_XY, Point_LeftDown As Coord_T_Coord.Coord_XY, Point_RightUp As Coord_T_Coord.Coord_XY, Point_RightDown As Coord_T_Coord.Coord_XY)
            Point_LeftUp.X = Me.CenterX - (Me.SideXLength / 2)
            Point_LeftUp.Y = Me.CenterY - (Me.SideYLength / 2)

            Point_RightUp.X = Me.CenterX + (Me.SideXLength / 2)
            Point_RightUp.Y = Me.CenterY - (Me.SideYLength / 2)

            Point_LeftDown.X = Me.CenterX - (Me.SideXLength / 2)
            Point_LeftDown.Y = Me.CenterY + (Me.SideYLength / 2)

            Point_RightDown.X = Me.CenterX + (Me.SideXLength / 2)
            Point_RightDown.Y = Me.CenterY + (Me.SideYLength / 2)

        End Sub
        ''' <summary>
        ''' Returns the upper-right and lower-left corners in millimetres, which fully determine the
        ''' axis-aligned rectangle.
        ''' </summary>
        Public Sub Get2PointOfRectangle(ByRef Point_UpRight_mm As Coord_T_Coord.Coord_XY, ByRef Point_LeftDown_mm As Coord_T_Coord.Coord_XY)
            Dim SizeMM As Coord_T_Coord.Coord_XY = GetMeSizeMM()
            Dim CenterMM As Coord_T_Coord.Coord_XY = GetCenterMM()
            Point_UpRight_mm.X = CenterMM.X + SizeMM.X / 2
            Point_UpRight_mm.Y = CenterMM.Y - SizeMM.Y / 2

            Point_LeftDown_mm.X = CenterMM.X - SizeMM.X / 2
            Point_LeftDown_mm.Y = CenterMM.Y + SizeMM.Y / 2

        End Sub

        ''' <summary>
        ''' Keeps the current size and moves the center so the given point becomes the upper-right
        ''' corner. Example: a size of 10 by 4 mm and a corner at (30,20) give a center of (25,22).
        ''' </summary>
        Public Sub Set2PointOfRectangle(Point_UpRight_mm As Coord_T_Coord.Coord_XY)
            Dim SizeMM As Coord_T_Coord.Coord_XY = GetMeSizeMM()
            Dim CenterMM As New Coord_T_Coord.Coord_XY


            CenterMM.X = Point_UpRight_mm.X - (SizeMM.X / 2)
            CenterMM.Y = Point_UpRight_mm.Y + (SizeMM.Y / 2)

            Me.SetCenter(CenterMM.X, CenterMM.Y)

        End Sub
        ''' <summary>
        ''' The label and cross are placed before SetMeSize runs, so setTextFont is called again
        ''' further down, once the new width is in place. The rectangle itself is made
        ''' non-interactive with no degrees of freedom.
        ''' </summary>
        Public Sub SetInition(LocationMM_XY As Coord_T_Coord.Coord_XY, WightMM_in As Double, HeightMM_in As Double, IsMoveToCentor As Boolean, IsShowRetangleControl_in As Boolean)

            IsShowRetangleControl_inside = IsShowRetangleControl_in
            SetMeColor(NoSelectColor)
            If IsMoveToCentor Then
                SetCenter(LocationMM_XY.X, LocationMM_XY.Y)
                Dim texPointPixel_In As New Coord_T_Coord.Coord_XY

                texPointPixel_In.X = LocationMM_XY.X / OnePixelIs_HowManyMM_inside.X
                texPointPixel_In.Y = LocationMM_XY.Y / OnePixelIs_HowManyMM_inside.Y
                SetTextLocationAndUpdateFont(New Point(texPointPixel_In.X, texPointPixel_In.Y))

            End If

            SetMeSize(WightMM_in, HeightMM_in)


            Me.LineWidthInScreenPixels = CircleWith
            Me.SelectedLineWidthInScreenPixels = 5
            Me.Interactive = False
            Me.GraphicDOFEnable = CogRectangleAffineDOFConstants.None
            ' Any group already registered under this name is removed before adding, so calling
            ' SetInition again replaces the graphics instead of stacking copies. The rectangle and
            ' both diagonals share one group name.
            Dim IntTemp As Int32 = DisplayIn.InteractiveGraphics.FindItem("HC_RectangleMoCVL" + GroupName, CogDisplayZOrderConstants.Back)
            If IntTemp = -1 Then

            Else
                DisplayIn.InteractiveGraphics.Remove("HC_RectangleMoCVL" + GroupName)
            End If
            DisplayIn.InteractiveGraphics.Add(Me, "HC_RectangleMoCVL" + GroupName, True)
            DisplayIn.InteractiveGraphics.Add(LineStaticBackSeeTrig_M1M3, "HC_RectangleMoCVL" + GroupName, True)
            DisplayIn.InteractiveGraphics.Add(LineStaticBackSeeTrig_M2M4, "HC_RectangleMoCVL" + GroupName, True)
            LineStaticBackSeeTrig_M1M3.Visible = False
            LineStaticBackSeeTrig_M2M4.Visible = False
            cross.SelectedSpaceName = "."
            cross.SizeInScreenPixels = 20
            cross.LineWidthInScreenPixels = 2
            ' The cross and the label each get their own group, prefixed by their own text, and
            ' each is replaced in the same way.
            IntTemp = DisplayIn.InteractiveGraphics.FindItem("十字架" + GroupName, CogDisplayZOrderConstants.Back)
            If IntTemp = -1 Then
                DisplayIn.InteractiveGraphics.Add(cross, "十字架" + GroupName, True)
            Else
                DisplayIn.InteractiveGraphics.Remove("十字架" + GroupName)
                DisplayIn.InteractiveGraphics.Add(cross, "十字架" + GroupName, True)
            End If

            cogLable.Text = MoCvlShowStrign_inside
            setTextFont()
            cogLable.SelectedSpaceName = "."
            cogLable.Alignment = CogGraphicLabelAlignmentConstants.BaselineCenter
            IntTemp = DisplayIn.InteractiveGraphics.FindItem("文字" + GroupName, CogDisplayZOrderConstants.Back)
            If IntTemp = -1 Then
                DisplayIn.InteractiveGraphics.Add(cogLable, "文字" + GroupName, True)
            Else
                DisplayIn.InteractiveGraphics.Remove("文字" + GroupName)
                DisplayIn.InteractiveGraphics.Add(cogLable, "文字" + GroupName, True)
            End If

        End Sub

        ''' <summary>
        ''' The font size is one fifth of the pixel width, capped at a width of 150. Example: width
        ''' 100 gives 20, width 400 gives 30. The width must be positive, because a Font needs a
        ''' positive size.
        ''' </summary>
        Private Sub setTextFont()
            '计算适当的字体
            Dim WithTemp As Double = Me.SideXLength
            If WithTemp > 150 Then WithTemp = 150
            Dim CorrectFont As Single = WithTemp / 5
            cogLable.Font = New System.Drawing.Font("宋体", CorrectFont, System.Drawing.FontStyle.Bold)

        End Sub

        Public Event MeDragIng(Sencer As HC_RectangleMoCVL)

        ''' <summary>
        ''' Each test compares the whole StateFlags value for equality, so a notification carrying
        ''' several flags at once matches none of the branches. Any exception raised in the handler
        ''' is caught and ignored.
        ''' </summary>
        Public Sub OnChanged(sender As Object, e As CogChangedEventArgs)
            Try
                If e.StateFlags = 2L Then
                    cogLable.Visible = sender.Visible
                End If
                ' Selection shows the floating control only if SetInition enabled it, and
                ' deselection always hides it. A selection made while IsCandBeSelect is False is
                ' undone.
                If e.StateFlags = 128L Then
                    If sender.Selected = True Then
                        If IsCandBeSelect Then

                        Else
                            sender.Selected = False
                            IsCandBeSelect = True
                        End If
                        RetangleControl_inside.BringToFront()

                        If IsShowRetangleControl_inside Then
                            RetangleControl_inside.Visible = True
                        End If

                    Else
                        RetangleControl_inside.Visible = False

                    End If
                End If
                ' Moves the label and cross to the new pixel center, notifies MeDragIng listeners,
                ' then puts the center, rounded to whole pixels, in the tooltip.
                If e.StateFlags = 2146238108270592L Then
                    Dim MeHC_RectangleMoCVL As HC_RectangleMoCVL = sender
                    Dim TextLocation As New Point(MeHC_RectangleMoCVL.CenterX, MeHC_RectangleMoCVL.CenterY)
                    MeHC_RectangleMoCVL.SetTextLocationAndUpdateFont(TextLocation)
                    RaiseEvent MeDragIng(Me)
                    sender.TipText = "中心坐标:(" + MeHC_RectangleMoCVL.CenterX.ToString("0") + " ," + MeHC_RectangleMoCVL.CenterY.ToString("0") + ")"

                End If
                If e.StateFlags = 64L Then

                    RaiseEvent SizeChangEvent(Me)
                End If
            Catch ex As Exception

            End Try

        End Sub
        Public Event SizeChangEvent(sender As HC_RectangleMoCVL)

        Private Sub OnDragging(sender As Object, e As CogDraggingEventArgs)
        End Sub
        Private Sub OnDraggingStopped(sender As Object, e As CogDraggingEventArgs)

        End Sub
        Dim CvlMo_inMeLeft_inside As HC_RectangleMoCVL
        ''' <summary>
        ''' Places the given rectangle flush against this one's left edge at the same CenterY.
        ''' Example: this center X 200, width 100, and a neighbour of width 40 give the neighbour
        ''' center X 200 - 50 - 20 = 130, so its right edge is 150, this rectangle's left edge.
        ''' Passing Nothing only clears the stored reference.
        ''' </summary>
        Public Sub SetMoInMeLeft(CvlMo_inMeLeft As HC_RectangleMoCVL)
            CvlMo_inMeLeft_inside = CvlMo_inMeLeft
            If CvlMo_inMeLeft_inside Is Nothing Then

            Else
                CvlMo_inMeLeft_inside.CenterY = Me.CenterY


                CvlMo_inMeLeft_inside.CenterX = Me.CenterX - (Me.SideXLength / 2) - (CvlMo_inMeLeft_inside.SideXLength / 2)

            End If
        End Sub

        ''' <summary>
        ''' Sets the visibility of the rectangle, label and cross together; the diagonals and the
        ''' floating control are left unchanged.
        ''' </summary>
        Public Sub Visable_HC(TrueOrFalse As Boolean)
            Visible = TrueOrFalse
            cogLable.Visible = TrueOrFalse
            cross.Visible = TrueOrFalse
        End Sub
    End Class

End Module
