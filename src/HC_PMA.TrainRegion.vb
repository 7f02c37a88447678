' Lets the user place and fine-tune the pattern-matching tool's train region and search region on
' two displays. A drawing form returns a rectangle or a circle. That shape is copied into the
' shape fields or into the tool's search region, and the display then zooms to it. While a train
' shape is selected, a jog panel shows buttons that move, turn or resize that shape by a chosen
' step, after the axis swap and inversion flags are applied. A circle finder samples the train
' image along six rays, recentres the circle and reports its diameter.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Cognex.VisionPro
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro.ImageFile
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.Caliper
Imports FXPLC.D_DoubleString
Imports CalneRen.OtherFunction
Partial Public Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These are the train-region shapes that the jog, draw and circle-finding code edits in place.
    ''' Only SetNoSelect and the circle finder check them for Nothing, so every other user needs the
    ''' matching shape to exist already.
    ''' </summary>
    Public WithEvents CogCircle_Object As Cognex.VisionPro.CogCircle
    Public WithEvents CogRectangle_Object As Cognex.VisionPro.CogRectangle
    Public WithEvents CogRectangleAffine_Object As Cognex.VisionPro.CogRectangleAffine

    ''' <summary>
    ''' Each handler signature takes the pattern-matching tool itself as its only argument.
    ''' </summary>
    Public Delegate Sub HC_TrainBtnClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_TrainOriginChangedEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_SetDefaulPram_ClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_CheckDefaulPram_ClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)


    ''' <summary>
    ''' Clears selection on each shape that exists and skips those that are Nothing. The Changed
    ''' handler below sets the jog panel's visibility from Selected.
    ''' </summary>
    Private Sub SetNoSelect()
        If (CogCircle_Object IsNot Nothing) Then
            CogCircle_Object.Selected = False
        End If
        If (CogRectangle_Object IsNot Nothing) Then
            CogRectangle_Object.Selected = False
        End If
        If (CogRectangleAffine_Object IsNot Nothing) Then
            CogRectangleAffine_Object.Selected = False
        End If
    End Sub


#Region "测试图像上显示框框的设置"


#End Region

    Private Sub CogRecordDisplayInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CogRecordDisplayInput.Enter
    End Sub

    ''' <summary>
    ''' Hiding the jog panel also hides the diameter read-out, so a stale diameter is not left on
    ''' screen. Showing the panel leaves the label as it was.
    ''' </summary>
    Private Sub pnelMoveRecordBt_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnelMoveRecordBt.VisibleChanged
        If pnelMoveRecordBt.Visible = True Then
        Else
            lbFindCircle.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' As in RepairCoordTemp, the jog panel shows while a train-region shape is selected.
    ''' </summary>
    Private Sub TrainRegion_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles CogCircle_Object.Changed, CogRectangleAffine_Object.Changed
        ' sender is late-bound here, so every shape wired to this handler must expose Selected.
        ' Deselecting a shape hides the panel again.
        pnelMoveRecordBt.Visible = sender.Selected
    End Sub
    Private Sub btHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHide.Click
        pnelMoveRecordBt.Hide()
    End Sub

#Region "训练区域微调"
    ''' <summary>
    ''' The step picked on the panel: 1, 0.05 or 0.01 (degrees for turns).
    ''' </summary>
    Private Function GetOffset() As Double
        ' If several are checked, rb100 wins over rb005. If neither is checked, the finest step of
        ' 0.01 is used.
        If rb100.Checked Then Return 1
        If rb005.Checked Then Return 0.05
        Return 0.01
    End Function
    ''' <summary>
    ''' Jogs the train region as RepairCoordTemp jogs its shapes: X/Y steps (axes swapped and inverted as the axis fields
    ''' say) move it, A degrees turn a rectangle, SizeRL/SizeUD grow its sides (a circle's radius by both).
    ''' </summary>
    Private Sub JogTrainRegion(ByVal X As Double, ByVal Y As Double, ByVal A As Double, Optional ByVal SizeRL As Double = 0, Optional ByVal SizeUD As Double = 0)
        ' The swap happens before the inversions, so each invert flag acts on the already swapped
        ' axis. Example: swap on, X inverted, Left with step 0.05 gives X=0.05, Y=0, then X=0,
        ' Y=0.05, so CenterY grows by 0.05.
        If HC_IsExChangAxisXY_Inside Then
            Dim T As Double = X
            X = Y
            Y = T
        End If
        If HC_IsAxisXDirInventInside Then X = -X
        If HC_IsAxisYDirInventInside Then Y = -Y
        If HC_IsAxisADirInventInside Then A = -A
        ' Only the circle and the affine rectangle are jogged, and the circle ignores A. A
        ' 1-degree step adds π/180 ≈ 0.01745 rad to Rotation. Size steps are added without
        ' clamping.
        Select Case DrawTypeInside
            Case DrawTypeEnumInside.circle
                CogCircle_Object.CenterX += X
                CogCircle_Object.CenterY += Y
                CogCircle_Object.Radius += SizeRL + SizeUD
            Case DrawTypeEnumInside.region
                CogRectangleAffine_Object.CenterX += X
                CogRectangleAffine_Object.CenterY += Y
                CogRectangleAffine_Object.Rotation += A * Math.PI / 180
                CogRectangleAffine_Object.SideXLength += SizeRL
                CogRectangleAffine_Object.SideYLength += SizeUD
            Case Else
                MessageBox.Show("未选择图形类型！")
        End Select
    End Sub
    ' Up and Left step positive, DRL turns positive, as on RepairCoordTemp's panel.
    Private Sub btUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUp.Click
        JogTrainRegion(0, GetOffset(), 0)
    End Sub
    Private Sub btDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDown.Click
        JogTrainRegion(0, -GetOffset(), 0)
    End Sub
    Private Sub btLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLeft.Click
        JogTrainRegion(GetOffset(), 0, 0)
    End Sub
    Private Sub btRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRight.Click
        JogTrainRegion(-GetOffset(), 0, 0)
    End Sub
    Private Sub bt_DRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_DRL.Click
        JogTrainRegion(0, 0, GetOffset())
    End Sub
    Private Sub bt_DLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_DLR.Click
        JogTrainRegion(0, 0, -GetOffset())
    End Sub
    Private Sub bt_BiggerRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BiggerRL.Click
        JogTrainRegion(0, 0, 0, GetOffset())
    End Sub
    Private Sub bt_SmallerLR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_SmallerLR.Click
        JogTrainRegion(0, 0, 0, -GetOffset())
    End Sub
    Private Sub bt_BiggerUD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_BiggerUD.Click
        JogTrainRegion(0, 0, 0, 0, GetOffset())
    End Sub
    Private Sub bt_SmallerUD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_SmallerUD.Click
        JogTrainRegion(0, 0, 0, 0, -GetOffset())
    End Sub

    ''' <summary>
    ''' 找圆: six rays (every 60 degrees) from the circle's centre over the train image. On each, the edge is the first
    ''' point darker (内白) or lighter (内黑) by more than NupMoHu than the lightest (darkest) grey met before it, out to
    ''' twice the radius; with cbLimitR only where the diameter is within nbUpDown of the circle's. The six points give
    ''' the centre, where the circle moves, and the diameter shown in lbFindCircle.
    ''' </summary>
    Private Sub btFindCenterFromCircle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindCenterFromCircle.Click
        ' Needs both the circle and a trained image, and returns silently if either is missing.
        If CogCircle_Object Is Nothing OrElse PMA_ToolInside.Pattern.TrainImage Is Nothing Then Exit Sub
        Dim Img As ICogImage = PMA_ToolInside.Pattern.TrainImage, R As Double = CogCircle_Object.Radius
        ' Maps from the circle's selected space to pixel space ("#"). The ray positions, radius
        ' and found diameter therefore stay in the circle's own units, while grey values come from
        ' pixels.
        Dim ToPixel As ICogTransform2D = Img.GetTransform("#", CogCircle_Object.SelectedSpaceName)
        ' Sign -1 (内白) makes an edge a drop below the lightest grey seen, and Ref then tracks the
        ' maximum; Sign 1 works the other way round. Without cbLimitR each ray runs from the
        ' centre out to 2R.
        Dim Sign As Integer = If(rbInIs_Bai.Checked, -1, 1), K0 As Integer = 0, K1 As Integer = CInt(2 * R)
        ' Example: R = 50 and nbUpDown = 10 limit k to 45..55, so only edges giving a diameter
        ' near 100 are accepted.
        If cbLimitR.Checked Then K0 = Math.Max(0, CInt(R - nbUpDown.Value / 2)) : K1 = CInt(R + nbUpDown.Value / 2)
        Dim Points(5) As Coord_T_Coord.Coord_XY
        ' Grey is read from the red channel of the intensity image converted to a bitmap. The
        ' Using block releases the bitmap even when the search exits early.
        Using Bmp As Bitmap = CogImageConvert.GetIntensityImage(Img, 0, 0, 0, 0).ToBitmap
            For i As Integer = 0 To 5
                Dim Cos As Double = Math.Cos(i * Math.PI / 3), Sin As Double = Math.Sin(i * Math.PI / 3), Ref As Integer
                ' Steps are 0.25 in circle units. The first sample at K0 only seeds Ref, so edges
                ' are tested from the second sample on.
                For k As Double = K0 To K1 Step 0.25
                    Dim X, Y As Double
                    ToPixel.MapPoint(CogCircle_Object.CenterX + k * Cos, CogCircle_Object.CenterY + k * Sin, X, Y)
                    ' Pixel coordinates are clamped to the bitmap, so a ray that leaves the image
                    ' keeps reading the border pixel instead of throwing.
                    Dim Grey As Integer = Bmp.GetPixel(Math.Min(Math.Max(CInt(Math.Floor(X)), 0), Bmp.Width - 1), Math.Min(Math.Max(CInt(Math.Floor(Y)), 0), Bmp.Height - 1)).R
                    ' The edge is placed half a step back, between the two samples. Example with
                    ' 内白 and NupMoHu 30: Ref is 200 and the next grey is 165, so -1·(165-200) = 35
                    ' > 30 and the point is taken.
                    If k > K0 AndAlso Sign * (Grey - Ref) > NupMoHu.Value Then Points(i) = New Coord_T_Coord.Coord_XY(CogCircle_Object.CenterX + (k - 0.125) * Cos, CogCircle_Object.CenterY + (k - 0.125) * Sin) : Exit For
                    If k = K0 OrElse Sign * (Grey - Ref) < 0 Then Ref = Grey
                Next
                ' A ray with no edge stops the whole search with a message and leaves the circle
                ' where it was.
                If Points(i) Is Nothing Then
                    MessageBox.Show("没有找到圆！")
                    Exit Sub
                End If
                Coord_T_Coord.HC_MachineSystemTwoCCD.SetCenterOfCirclePoint(i, Points(i))
            Next
        End Using
        ' The centre comes from the six points handed over above. The diameter is twice the mean
        ' distance of those points from that centre, shown to two decimals.
        Dim Center As Coord_T_Coord.Coord_XY = Coord_T_Coord.HC_MachineSystemTwoCCD.GetCenterOfCircle_6Point()
        CogCircle_Object.CenterX = Center.X
        CogCircle_Object.CenterY = Center.Y
        lbFindCircle.Text = "圆直径:" & Format(2 * Points.Average(Function(P) Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(P, Center)), "0.00")
        lbFindCircle.Visible = True
    End Sub
#End Region

    Private Sub btnTrain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrain.Click

    End Sub

    ''' <summary>
    ''' Does nothing without a train image. The drawing form returns 1 for a rectangle and 2 for a
    ''' circle; any other result just fits the whole image.
    ''' </summary>
    Private Sub btSetMatchWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetMatchWhere.Click
        If CogDisplayTrain.Image Is Nothing Then Exit Sub
        Dim GetDrawFrom As New Form3PointToRect
        GetDrawFrom.ShowForm_King(CogDisplayTrain.Image)
        Select Case GetDrawFrom.DrawResult_0AllNG_1RectOK_2CircleOK
            Case 1
                ' The combo entry is selected and pending messages are pumped before the copy. The
                ' copy then writes into CogRectangleAffine_Object, which must not be Nothing by
                ' that point.
                mComboBoxTrainFiel.SelectedIndex = 4
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.CenterX, GetDrawFrom.CogRectangleAffine_Object.CenterY)
                Dim CenterSize As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.SideXLength, GetDrawFrom.CogRectangleAffine_Object.SideYLength)
                CogRectangleAffine_Object.CenterX = CenterPoint.X
                CogRectangleAffine_Object.CenterY = CenterPoint.Y
                CogRectangleAffine_Object.SideXLength = CenterSize.X
                CogRectangleAffine_Object.SideYLength = CenterSize.Y
                CogRectangleAffine_Object.Rotation = GetDrawFrom.CogRectangleAffine_Object.Rotation
                Dim ZoomL As Double
                ' The zoom is sized from the longer side (sides 120 by 80 use 120), so the whole
                ' rectangle stays in view around its centre.
                If CenterSize.X > CenterSize.Y Then ZoomL = CenterSize.X Else ZoomL = CenterSize.Y
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogDisplayTrain, ZoomL, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogDisplayTrain, CenterPoint, NewZoom)
            Case 2
                mComboBoxTrainFiel.SelectedIndex = 0
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogCircle_Object.CenterX, GetDrawFrom.CogCircle_Object.CenterY)
                CogCircle_Object.CenterX = CenterPoint.X
                CogCircle_Object.CenterY = CenterPoint.Y
                CogCircle_Object.Radius = GetDrawFrom.CogCircle_Object.Radius
                Dim NewZoom As Double
                ' A circle is sized by its diameter, so a radius of 40 zooms to fit 80.
                CogFunction.GetDispayZoom(CogDisplayTrain, CogCircle_Object.Radius * 2, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogDisplayTrain, CenterPoint, NewZoom)
            Case Else
                CogDisplayTrain.Fit(False)
        End Select

    End Sub


    ''' <summary>
    ''' Same flow as the train-region version, but the drawn shape goes into the tool's search
    ''' region on the input display.
    ''' </summary>
    Private Sub btSetSearchWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetSearchWhere.Click
        If CogRecordDisplayInput.Image Is Nothing Then Exit Sub
        Dim GetDrawFrom As New Form3PointToRect
        GetDrawFrom.ShowForm_King(CogRecordDisplayInput.Image)
        Select Case GetDrawFrom.DrawResult_0AllNG_1RectOK_2CircleOK
            Case 1
                ComboBoxRegionSearch.SelectedIndex = 4
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.CenterX, GetDrawFrom.CogRectangleAffine_Object.CenterY)
                Dim CenterSize As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.SideXLength, GetDrawFrom.CogRectangleAffine_Object.SideYLength)
                ' SearchRegion must already be a CogRectangleAffine here, and a CogCircle in the
                ' circle case. The CType cast throws otherwise.
                With CType(PMA_ToolInside.SearchRegion, CogRectangleAffine)
                    .CenterX = CenterPoint.X
                    .CenterY = CenterPoint.Y
                    .SideXLength = CenterSize.X
                    .SideYLength = CenterSize.Y
                    .Rotation = GetDrawFrom.CogRectangleAffine_Object.Rotation
                End With
                Dim ZoomL As Double
                If CenterSize.X > CenterSize.Y Then ZoomL = CenterSize.X Else ZoomL = CenterSize.Y
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogRecordDisplayInput, ZoomL, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogRecordDisplayInput, CenterPoint, NewZoom)
            Case 2
                ComboBoxRegionSearch.SelectedIndex = 0
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogCircle_Object.CenterX, GetDrawFrom.CogCircle_Object.CenterY)
                Dim SearchCircle As CogCircle = CType(PMA_ToolInside.SearchRegion, CogCircle)
                SearchCircle.CenterX = CenterPoint.X
                SearchCircle.CenterY = CenterPoint.Y
                SearchCircle.Radius = GetDrawFrom.CogCircle_Object.Radius
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogRecordDisplayInput, SearchCircle.Radius * 2, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogRecordDisplayInput, CenterPoint, NewZoom)
            Case Else
                CogRecordDisplayInput.Fit(False)
        End Select

    End Sub
End Class
