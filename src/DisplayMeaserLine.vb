' Turns a record display into a measuring view while a check box is ticked. Two interactive line
' segments, red A and green B, are added to the display on the first measuring click and are
' placed with Ctrl-clicks. Whenever either one changes, both tip texts show its length, its end
' coordinates and the acute angle between the lines, scaled by a pixel ratio. Toggling the check
' box swaps the display between its original layout, captured once, and a measuring layout. The
' controls are handed in through the constructor, and their events are handled through the
' WithEvents fields.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.Display


Public Class DisplayMeaserLine
    Public WithEvents CheckBoxMeasure As System.Windows.Forms.CheckBox
    Public WithEvents CogDisplayF2 As Cognex.VisionPro.CogRecordDisplay
    Public NewLocation As System.Drawing.Point                              '新的显示区域的左上坐标
    Public NewSize As System.Drawing.Point                                  '新的显示区域的大小
    ''' <summary>
    ''' Divisor applied to lengths and end coordinates in the tip texts; a value of zero would make
    ''' them show infinity or NaN.
    ''' </summary>
    Public CameraDOFKMark_Inside As Double                               '相机的像素比列
    ''' <summary>
    ''' When True, ticking the check box also fits the image into the resized display.
    ''' </summary>
    Private IsCheckMeasureFitImageInside As Boolean                    '判断CheckBoxMeasure_CheckedChanged的时候是否对图片 Fit功能
    Public Point1 As New Coord_T_Coord.Coord_XY(0, 0)                      '第一个点
    Public Point2 As New Coord_T_Coord.Coord_XY(0, 0)                      '第二个点

    ''' <summary>
    ''' Set on the first measuring click so both segments are styled and added to the display only
    ''' once.
    ''' </summary>
    Private IsLineAddDisplayBackSee As Boolean = False
    ''' <summary>
    ''' Red segment A, laid out horizontally by a plain Ctrl-click; its Changed event, like B's,
    ''' refreshes both tip texts.
    ''' </summary>
    Private WithEvents LineStaticBackSeeTrigA As New Cognex.VisionPro.CogLineSegment                  '一个轮廓
    Private WithEvents LineStaticBackSeeTrigB As New Cognex.VisionPro.CogLineSegment
    ''' <summary>
    ''' Original layout of the display, recorded on the first check-box change and restored when the
    ''' box is unticked.
    ''' </summary>
    Public DisplayLocation As System.Drawing.Point                      '显示区域的左上坐标
    Public DisplaySize As System.Drawing.Point                               '显示区域的大小
    ''' <summary>
    ''' Keeps DisplayLocation and DisplaySize from being overwritten by later check-box changes.
    ''' </summary>
    Public IsGetPoint As Boolean = False
    ''' <summary>
    ''' Copies the controls, target layout, pixel ratio and fit option; the points are structures,
    ''' so the copies do not follow later changes to the caller's variables.
    ''' </summary>
    Public Sub New(ByRef CheckBoxMeasureIn As System.Windows.Forms.CheckBox, ByRef CogDisplayF2In As Cognex.VisionPro.CogRecordDisplay, ByRef DisplayMeasureModle_NewLocation As System.Drawing.Point, ByRef DisplayMeasureModle_NewSize As System.Drawing.Point, ByVal CameraDOFKMark As Double, ByVal IsCheckMeasureFitImage As Boolean)
        IsCheckMeasureFitImageInside = IsCheckMeasureFitImage
        CameraDOFKMark_Inside = CameraDOFKMark
        CheckBoxMeasure = CheckBoxMeasureIn
        CogDisplayF2 = CogDisplayF2In
        NewLocation = DisplayMeasureModle_NewLocation
        NewSize = DisplayMeasureModle_NewSize
    End Sub
    Private Sub CogDisplayF2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CogDisplayF2.MouseDown
        ' Clicks do nothing unless measuring is on, and they need an image to map into.
        If CheckBoxMeasure.Checked = False Then
            Exit Sub
        End If

        If CogDisplayF2.Image Is Nothing Then
            MessageBox.Show("无图片,无法测量!")
            Exit Sub
        End If
        ' Both segments start at (1000, 1000) with their end offset by 0.00001 in X and Y, so each
        ' has a tiny nonzero length until it is placed or dragged.
        If IsLineAddDisplayBackSee = False Then
            IsLineAddDisplayBackSee = True
            LineStaticBackSeeTrigA.DragLineStyle = CogGraphicLineStyleConstants.Solid
            LineStaticBackSeeTrigA.StartX = 1000
            LineStaticBackSeeTrigA.StartY = 1000
            LineStaticBackSeeTrigA.EndX = 1000.00001
            LineStaticBackSeeTrigA.EndY = 1000.00001
            LineStaticBackSeeTrigA.Color = CogColorConstants.Red
            LineStaticBackSeeTrigA.Interactive = True
            LineStaticBackSeeTrigA.GraphicDOFEnable = CogLineSegmentDOFConstants.All
            LineStaticBackSeeTrigA.DragLineWidthInScreenPixels = 1
            LineStaticBackSeeTrigA.LineWidthInScreenPixels = 1
            LineStaticBackSeeTrigA.SelectedLineWidthInScreenPixels = 1
            LineStaticBackSeeTrigA.EndPointAdornment = CogLineSegmentAdornmentConstants.NegativeArrow
            CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigA, "LineStaticBackSeeTrigA", True)

            LineStaticBackSeeTrigB.DragLineStyle = CogGraphicLineStyleConstants.Solid
            LineStaticBackSeeTrigB.StartX = 1000
            LineStaticBackSeeTrigB.StartY = 1000
            LineStaticBackSeeTrigB.EndX = 1000.00001
            LineStaticBackSeeTrigB.EndY = 1000.00001
            LineStaticBackSeeTrigB.Color = CogColorConstants.Green
            LineStaticBackSeeTrigB.Interactive = True
            LineStaticBackSeeTrigB.GraphicDOFEnable = CogLineSegmentDOFConstants.All
            LineStaticBackSeeTrigB.DragLineWidthInScreenPixels = 1
            LineStaticBackSeeTrigB.LineWidthInScreenPixels = 1
            LineStaticBackSeeTrigB.SelectedLineWidthInScreenPixels = 1
            LineStaticBackSeeTrigB.EndPointAdornment = CogLineSegmentAdornmentConstants.NegativeArrow
            CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigB, "LineStaticBackSeeTrigB", True)
        End If
        ' Segment coordinates are read and written in the image's root space, the same space the
        ' mouse position is mapped into below.
        LineStaticBackSeeTrigA.SelectedSpaceName = "."
        LineStaticBackSeeTrigB.SelectedSpaceName = "."
        ' Maps from the display's screen space to root space, so MapPoint turns the mouse pixel
        ' into image coordinates.
        Dim displayTransform_N As Cognex.VisionPro.CogTransform2DLinear = CType(CogDisplayF2.GetTransform(".", "*"), Cognex.VisionPro.CogTransform2DLinear)
        If CheckBoxMeasure.Checked Then
            ' Without Ctrl, a click only performs the setup above.
            If My.Computer.Keyboard.CtrlKeyDown Then
                ' The first true case wins: Ctrl+Shift moves the green end to the click, Ctrl+Alt
                ' moves the red end, and Ctrl+Shift+Alt counts as Shift.
                Select Case True
                    Case My.Computer.Keyboard.ShiftKeyDown
                        displayTransform_N.MapPoint(e.X, e.Y, Point1.X, Point1.Y)
                        LineStaticBackSeeTrigB.EndX = Point1.X
                        LineStaticBackSeeTrigB.EndY = Point1.Y
                    Case My.Computer.Keyboard.AltKeyDown
                        displayTransform_N.MapPoint(e.X, e.Y, Point1.X, Point1.Y)
                        LineStaticBackSeeTrigA.EndX = Point1.X
                        LineStaticBackSeeTrigA.EndY = Point1.Y
                    ' Plain Ctrl-click: both segments are brought back on top and fitted to the
                    ' image, then restarted at the click, with A running right and B running down,
                    ' each twice its fitted length. For example, fitted lengths 50 and 40 and a
                    ' click mapped to (200, 300) give A ending at (300, 300) and B at (200, 380).
                    Case Else      '像素点

                        Dim LineAlength As Double
                        Dim LineBlength As Double

                        ' Removing and re-adding each segment puts it at the top of the graphic
                        ' collection; any error here is ignored and the steps below still run.
                        Try
                            Dim intGraphicIndex As Integer
                            intGraphicIndex = CogDisplayF2.InteractiveGraphics.FindItem("LineStaticBackSeeTrigA", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top)
                            If intGraphicIndex = -1 Then
                                CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigA, "LineStaticBackSeeTrigA", True)
                            Else
                                CogDisplayF2.InteractiveGraphics.Remove("LineStaticBackSeeTrigA")
                                CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigA, "LineStaticBackSeeTrigA", True)
                            End If

                            intGraphicIndex = CogDisplayF2.InteractiveGraphics.FindItem("LineStaticBackSeeTrigB", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top)
                            If intGraphicIndex = -1 Then
                                CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigB, "LineStaticBackSeeTrigB", True)
                            Else
                                CogDisplayF2.InteractiveGraphics.Remove("LineStaticBackSeeTrigB")
                                CogDisplayF2.InteractiveGraphics.Add(LineStaticBackSeeTrigB, "LineStaticBackSeeTrigB", True)
                            End If
                        Catch ex As Exception
                        End Try
                        ' Lengths are read after fitting, so the new segments are sized from the
                        ' fitted lengths at the current display scaling.
                        LineStaticBackSeeTrigA.FitToImage(CogDisplayF2.Image, displayTransform_N.ScalingX, displayTransform_N.ScalingY)
                        LineStaticBackSeeTrigB.FitToImage(CogDisplayF2.Image, displayTransform_N.ScalingX, displayTransform_N.ScalingY)
                        LineAlength = LineStaticBackSeeTrigA.Length
                        LineBlength = LineStaticBackSeeTrigB.Length

                        displayTransform_N.MapPoint(e.X, e.Y, Point1.X, Point1.Y)
                        LineStaticBackSeeTrigA.StartX = Point1.X
                        LineStaticBackSeeTrigA.StartY = Point1.Y
                        LineStaticBackSeeTrigB.StartX = Point1.X
                        LineStaticBackSeeTrigB.StartY = Point1.Y

                        LineStaticBackSeeTrigA.EndX = Point1.X + LineAlength * 2
                        LineStaticBackSeeTrigA.EndY = Point1.Y
                        LineStaticBackSeeTrigB.EndX = Point1.X
                        LineStaticBackSeeTrigB.EndY = Point1.Y + LineBlength * 2
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs when either segment changes. Each rotation, in radians, is rounded to three decimals
    ''' through text, converted to degrees and folded into -90 to 90, so a line's direction does not
    ''' matter; the difference is then folded into 0 to 90. For example, A at 170 degrees becomes
    ''' -10, and with B at 60 the angle is 70; A at -80 with B at 80 gives 160, shown as 20.
    ''' </summary>
    Private Sub LineStaticBackSeeTrig_Changed(sender As Object, e As Cognex.VisionPro.CogChangedEventArgs) Handles LineStaticBackSeeTrigA.Changed, LineStaticBackSeeTrigB.Changed
        Dim TrigAangle As Double = LineStaticBackSeeTrigA.Rotation.ToString("0.000") * 180 / Math.PI
        Dim TrigBangle As Double = LineStaticBackSeeTrigB.Rotation.ToString("0.000") * 180 / Math.PI
        If TrigAangle > 90 Then TrigAangle -= 180
        If TrigAangle < -90 Then TrigAangle += 180
        If TrigBangle > 90 Then TrigBangle -= 180
        If TrigBangle < -90 Then TrigBangle += 180
        Dim AlineBline As Double = Math.Abs(TrigAangle - TrigBangle)
        If AlineBline > 90 Then AlineBline = Math.Abs(AlineBline - 180)
        ' Both tip texts show the same angle, but each shows its own length and arrow-end
        ' coordinates, divided by the pixel ratio and formatted to three decimals.
        LineStaticBackSeeTrigA.TipText = "长度为:" + (LineStaticBackSeeTrigA.Length / CameraDOFKMark_Inside).ToString("0.000") + vbCrLf + _
                                                                    "夹角:" + AlineBline.ToString("0.000") + "  " + _
                                                                     "箭头坐标:(" + (LineStaticBackSeeTrigA.EndX / CameraDOFKMark_Inside).ToString("0.000") + " ，" + (LineStaticBackSeeTrigA.EndY / CameraDOFKMark_Inside).ToString("0.000") + ")"
        LineStaticBackSeeTrigB.TipText = "长度为:" + (LineStaticBackSeeTrigB.Length / CameraDOFKMark_Inside).ToString("0.000") + vbCrLf + _
            "夹角:" + AlineBline.ToString("0.000") + "  " + _
             "箭头坐标:(" + (LineStaticBackSeeTrigB.EndX / CameraDOFKMark_Inside).ToString("0.000") + " ，" + (LineStaticBackSeeTrigB.EndY / CameraDOFKMark_Inside).ToString("0.000") + ")"
    End Sub
    ''' <summary>
    ''' Ticking shows the segments and moves the display to the measuring layout, optionally fitting
    ''' the image; unticking hides them and restores the layout captured on the first change.
    ''' </summary>
    Private Sub CheckBoxMeasure_CheckedChanged(sender As System.Object, e As EventArgs) Handles CheckBoxMeasure.CheckedChanged
        If IsGetPoint = False Then
            IsGetPoint = True
            DisplayLocation = CogDisplayF2.Location
            DisplaySize = CogDisplayF2.Size
        End If

        If CheckBoxMeasure.Checked Then
            LineStaticBackSeeTrigA.Visible = True
            LineStaticBackSeeTrigB.Visible = True
            CogDisplayF2.Location = NewLocation
            CogDisplayF2.Size = NewSize
            If IsCheckMeasureFitImageInside = True Then
                CogDisplayF2.Fit(False)
            End If

        Else
            LineStaticBackSeeTrigA.Visible = False
            LineStaticBackSeeTrigB.Visible = False
            CogDisplayF2.Location = DisplayLocation
            CogDisplayF2.Size = DisplaySize
        End If
    End Sub


End Class
