' Lets the user edit a PMAlign tool's training-image mask in a CogImageMaskEditV2 control, with a
' square cursor that follows the mouse in brush mode and a helper dialog that places rotated
' rectangles or circles. InitionAndShowDialog must be called before the form opens: it loads the
' tool's train image and mask, stores the inner display in CogDisp_InForm, overlays the pattern
' record and shows the form modally. Load then needs CogDisp_InForm, because it finds the editor's
' tool strip by control index, rewires the palette buttons and adds the cursor. FormClosing copies
' the edited mask back to the tool's pattern.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro.Implementation
Public Class FormTrainImageMask

    ''' <summary>
    ''' GetButton treats Rect, RectHight and Circle alike; only Brush keeps the cursor visible.
    ''' </summary>
    Public Enum SelectType
        Brush = 0
        Rect = 1
        RectHight = 2
        Circle = 3
    End Enum

    ''' <summary>
    ''' Set only by InitionAndShowDialog, and dereferenced in FormClosing.
    ''' </summary>
    Dim PMAlignToolInside As CogPMAlignTool
    ''' <summary>
    ''' When set before InitionAndShowDialog, drawn as the static group "PatternRect", replacing any
    ''' earlier copy.
    ''' </summary>
    Public tmpTrainRecord_insde As CogCompositeShape

    ''' <summary>
    ''' Left as Nothing when control 11 of the editor is not a CogToolStrip; btDrawMaskShape returns
    ''' early in that case.
    ''' </summary>
    Public CogToolStripTemp As CogToolStrip
    Private CogToolStripTemp_RectHightButton As ICogToolPaletteToolButton
    Private CogToolStripTemp_CircleButton As ICogToolPaletteToolButton
    ''' <summary>
    ''' Holds the shape that RectHight_Click took from interactive graphic index 1, so
    ''' btDrawMaskShape can set its geometry afterwards.
    ''' </summary>
    Private CogToolStripTemp_cogRectHight As CogRectangleAffine
    Private CogToolStripTemp_cogEllipse As CogEllipse
    ''' <summary>
    ''' Collects controls depth-first, each control before its children, so the indexes 11 and 2
    ''' used in Load depend on this order.
    ''' </summary>
    Private Shared Function GetAllControls(ByVal containerControl As Control) As Control()
        Dim controlList As New List(Of Control)()

        For Each control As Control In containerControl.Controls
            controlList.Add(control)
            If control.Controls.Count > 0 Then
                controlList.AddRange(GetAllControls(control))
            End If
        Next
        Return controlList.ToArray()
    End Function

    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, so the editor's current mask is always written back, however the
        ' form was closed.
        PMAlignToolInside.Pattern.TrainImageMask = CogImageMaskEditV21.MaskImage
    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim allControl = GetAllControls(CogImageMaskEditV21)
        If allControl(11).GetType = GetType(CogToolStrip) Then
            CogToolStripTemp = allControl(11)
            ' Hides palette buttons 0 and 3 and activates button 4, the one wired to Brush_Click
            ' below.
            CogToolStripTemp.ToolPaletteToolButtons(0).Visible = False
            CogToolStripTemp.ToolPaletteToolButtons(3).Visible = False
            CogToolStripTemp.ToolPaletteToolButtons(1).Text = "矩形(可旋转)"
            CogToolStripTemp.ActivateToolPaletteToolButton(CogToolStripTemp.ToolPaletteToolButtons(4))
            ' Binds the size buttons for brush mode so the PerformClick below reaches
            ' bt_TuShe_6_Click, which sets the starting cursor to 32 by 32.
            GetButton(SelectType.Brush)
            IntionRectangle()
            CogRectangle_Object.Visible = True
            bt_TuShe_6.PerformClick()
            bt_TuShe_6_Click(Nothing, Nothing)
            CogToolStripTemp_RectHightButton = CogToolStripTemp.ToolPaletteToolButtons(1)
            CogToolStripTemp_CircleButton = CogToolStripTemp.ToolPaletteToolButtons(2)
            ' The handler Subs take no parameters; VB's relaxed delegate conversion lets AddressOf
            ' attach them to Click.
            AddHandler CogToolStripTemp.ToolPaletteToolButtons(0).Click, AddressOf Rect_Click
            AddHandler CogToolStripTemp.ToolPaletteToolButtons(1).Click, AddressOf RectHight_Click
            AddHandler CogToolStripTemp.ToolPaletteToolButtons(2).Click, AddressOf Circle_Click
            AddHandler CogToolStripTemp.ToolPaletteToolButtons(4).Click, AddressOf Brush_Click
        Else
            CogToolStripTemp = Nothing
        End If

        ' Used by the shape handlers to reach the editor's interactive graphics.
        cogDisp = allControl(2)
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so each reassignment in GetButton moves the Handles clauses below to
    ''' the newly assigned item.
    ''' </summary>
    Public WithEvents bt_XianPi As ToolStripItem
    Public WithEvents bt_TianChong As ToolStripItem
    Public WithEvents bt_TuShe_3 As ToolStripItem
    Public WithEvents bt_TuShe_4 As ToolStripItem
    Public WithEvents bt_TuShe_5 As ToolStripItem
    Public WithEvents bt_TuShe_6 As ToolStripItem
    ''' <summary>
    ''' Created at construction, so the styling block in IntionRectangle runs only if this field has
    ''' been set to Nothing.
    ''' </summary>
    Public WithEvents CogRectangle_Object As CogRectangleAffine = New CogRectangleAffine
    Private kk As Short = 0
    ''' <summary>
    ''' Removes any existing "PositionRectangle" before adding it again, so the display holds at
    ''' most one cursor; CogDisp_InForm must already be set.
    ''' </summary>
    Private Sub IntionRectangle()
        If CogRectangle_Object Is Nothing Then
            CogRectangle_Object = New CogRectangleAffine
            CogRectangle_Object.CenterX = 0
            CogRectangle_Object.CenterY = 0
            CogRectangle_Object.SideXLength = 4
            CogRectangle_Object.SideYLength = 4
            CogRectangle_Object.Color = CogColorConstants.Red
            CogRectangle_Object.Interactive = True
            ' Allows moving, rotating and skewing only; the size comes from the bt_TuShe buttons.
            CogRectangle_Object.GraphicDOFEnable = CogRectangleAffineDOFConstants.Position + CogRectangleAffineDOFConstants.Rotation + CogRectangleAffineDOFConstants.Skew
        End If
        Delet_MouseShape()
        CogDisp_InForm.InteractiveGraphics.Add(CogRectangle_Object, "PositionRectangle", True)
    End Sub
    Public Sub Delet_MouseShape()
        ' FindItem returns -1 when the group is absent, and removal is then skipped.
        Dim indexMark As Integer = CogDisp_InForm.InteractiveGraphics.FindItem("PositionRectangle", 1)
        If indexMark = -1 Then
            Return
        Else
            CogDisp_InForm.InteractiveGraphics.Remove("PositionRectangle")
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the WithEvents items by their tool-strip position. In shape modes bt_TuShe_4 to
    ''' bt_TuShe_6 are not reassigned, so they keep whatever items they last held.
    ''' </summary>
    Public Sub GetButton(SelectType_Object As SelectType)
        Select Case SelectType_Object
            Case SelectType.Brush
                bt_XianPi = CogToolStripTemp.Items(9)
                bt_TianChong = Nothing

                bt_TuShe_3 = CogToolStripTemp.Items(3)
                bt_TuShe_4 = CogToolStripTemp.Items(4)
                bt_TuShe_5 = CogToolStripTemp.Items(5)
                bt_TuShe_6 = CogToolStripTemp.Items(6)

                CogRectangle_Object.Visible = True

            Case SelectType.Circle, SelectType.RectHight, SelectType.Rect
                bt_XianPi = CogToolStripTemp.Items(3)
                bt_TianChong = CogToolStripTemp.Items(6)
                bt_TuShe_3 = CogToolStripTemp.Items(4)
                CogRectangle_Object.Visible = False
            Case Else
                bt_XianPi = Nothing
                bt_TianChong = Nothing
                bt_TuShe_3 = Nothing
                bt_TuShe_4 = Nothing
                bt_TuShe_5 = Nothing
                bt_TuShe_6 = Nothing

                CogRectangle_Object.Visible = False
        End Select
    End Sub

    Private Sub bt_TuShe_3_Click(sender As Object, e As EventArgs) Handles bt_TuShe_3.Click
        ' Each size button sets a square cursor: 4, 8, 16 or 32 units per side.
        CogRectangle_Object.SideXLength = 4
        CogRectangle_Object.SideYLength = 4
    End Sub
    Private Sub bt_TuShe_4_Click(sender As Object, e As EventArgs) Handles bt_TuShe_4.Click
        CogRectangle_Object.SideXLength = 8
        CogRectangle_Object.SideYLength = 8
    End Sub
    Private Sub bt_TuShe_5_Click(sender As Object, e As EventArgs) Handles bt_TuShe_5.Click
        CogRectangle_Object.SideXLength = 16
        CogRectangle_Object.SideYLength = 16
    End Sub
    Private Sub bt_TuShe_6_Click(sender As Object, e As EventArgs) Handles bt_TuShe_6.Click
        CogRectangle_Object.SideXLength = 32
        CogRectangle_Object.SideYLength = 32
    End Sub


    Public Sub Brush_Click()
        GetButton(SelectType.Brush)
        IntionRectangle()
    End Sub
    Public Sub Rect_Click()
        GetButton(SelectType.Rect)
        Delet_MouseShape()
        ' Reads the shape the editor holds at interactive graphic index 1 after its palette button
        ' was used; any type other than CogRectangle makes this implicit conversion throw.
        Dim cogRect As CogRectangle = cogDisp.InteractiveGraphics(1)
        cogRect.GraphicDOFEnable = CogRectangleDOFConstants.All
        cogRect.Color = CogColorConstants.Blue
        cogRect.SelectedColor = CogColorConstants.Blue
        cogRect.LineWidthInScreenPixels = 3
        ' Places a 4 by 6 rectangle centred on the origin, where the user then drags it.
        cogRect.SetCenterWidthHeight(0, 0, 4, 6)
    End Sub
    Public Sub RectHight_Click()
        GetButton(SelectType.RectHight)
        Delet_MouseShape()
        ' Same index-1 lookup as Rect_Click, expecting a CogRectangleAffine this time.
        CogToolStripTemp_cogRectHight = cogDisp.InteractiveGraphics(1)
        CogToolStripTemp_cogRectHight.GraphicDOFEnable = CogRectangleAffineDOFConstants.All
        CogToolStripTemp_cogRectHight.Color = CogColorConstants.Blue
        CogToolStripTemp_cogRectHight.SelectedColor = CogColorConstants.Blue
        CogToolStripTemp_cogRectHight.LineWidthInScreenPixels = 3
        CogToolStripTemp_cogRectHight.CenterX = 0
        CogToolStripTemp_cogRectHight.CenterY = 0
        CogToolStripTemp_cogRectHight.SideXLength = 4
        CogToolStripTemp_cogRectHight.SideYLength = 5
    End Sub

    Public Sub Circle_Click()
        GetButton(SelectType.Circle)
        Delet_MouseShape()
        CogToolStripTemp_cogEllipse = cogDisp.InteractiveGraphics(1)
        CogToolStripTemp_cogEllipse.GraphicDOFEnable = CogEllipseDOFConstants.All
        CogToolStripTemp_cogEllipse.Color = CogColorConstants.Blue
        CogToolStripTemp_cogEllipse.SelectedColor = CogColorConstants.Blue
        CogToolStripTemp_cogEllipse.LineWidthInScreenPixels = 3
        ' Sets centre (0, 0), radii 4 and 6 and rotation 0.
        CogToolStripTemp_cogEllipse.SetCenterXYRadiusXYRotation(0, 0, 4, 6, 0)
    End Sub

    Public Sub InitionAndShowDialog(PMAlignTool As Cognex.VisionPro.PMAlign.CogPMAlignTool)
        PMAlignToolInside = PMAlignTool
        CogImageMaskEditV21.Image = PMAlignToolInside.Pattern.TrainImage
        CogImageMaskEditV21.MaskImage = PMAlignToolInside.Pattern.TrainImageMask

        ' Follows the first child three levels down to reach the display inside the editor.
        Dim tmp_cogDisp As CogDisplay = CogImageMaskEditV21.Controls(0).Controls(0).Controls(0)
        CogDisp_InForm = tmp_cogDisp

        If Not tmpTrainRecord_insde Is Nothing Then
            ' A stale "PatternRect" group is removed first, so repeated calls never stack copies.
            Dim indexMark As Integer = tmp_cogDisp.StaticGraphics.ZOrderGroups.IndexOf("PatternRect")
            If indexMark = -1 Then
            Else
                tmp_cogDisp.StaticGraphics.Remove("PatternRect")
            End If
            tmp_cogDisp.StaticGraphics.Add(tmpTrainRecord_insde, "PatternRect")
        End If
        ' Fits the image to the display before the form is shown.
        tmp_cogDisp.Fit(False)
        ' Blocks until the form closes; by then FormClosing has written the mask back.
        Me.ShowDialog()
    End Sub

    Public WithEvents CogDisp_InForm As CogDisplay
    Public cogDisp As CogDisplay

    Private Sub CogDisp_InForm_MouseMove(sender As Object, e As MouseEventArgs) Handles CogDisp_InForm.MouseMove
        ' Moves the cursor's centre to the mouse position, turning screen coordinates into image
        ' coordinates.
        If CogRectangle_Object Is Nothing = False Then
            ' With no image the transform has nothing to map to, so the move is ignored.
            If CogDisp_InForm.Image Is Nothing = True Then Return
            Dim Coord_XY As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(0, 0)
            ' Maps from display space "*" into pixel space "#" and casts the result to a linear
            ' transform.
            Dim Transform2DLinear_Object As CogTransform2DLinear = CType(CogDisp_InForm.GetTransform("#", "*"), CogTransform2DLinear)
            Transform2DLinear_Object.MapPoint(e.X, e.Y, Coord_XY.X, Coord_XY.Y)
            ' Makes the centre assigned below read in the same "#" space the mouse point was
            ' mapped into.
            CogRectangle_Object.SelectedSpaceName = "#"
            CogRectangle_Object.CenterX = Coord_XY.X
            CogRectangle_Object.CenterY = Coord_XY.Y

        End If
    End Sub

    ''' <summary>
    ''' Button1 and Button2 hide and show the display.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CogDisp_InForm.Visible = False
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CogDisp_InForm.Visible = True
    End Sub

    Private Sub btDrawMaskShape_Click(sender As Object, e As EventArgs) Handles btDrawMaskShape.Click
        If CogDisp_InForm.Image Is Nothing = True Then Return
        If CogToolStripTemp Is Nothing = True Then Return

        ' Result 1 uses the dialog's affine rectangle and result 2 its circle; any other value
        ' only refits the display.
        Dim Form3PointToRect_Object = New Form3PointToRect
        Form3PointToRect_Object.ShowForm_King(CogDisp_InForm.Image)
        Select Case Form3PointToRect_Object.DrawResult_0AllNG_1RectOK_2CircleOK
            Case 1
                ' Activates the palette button, then DoEvents handles the pending messages before
                ' RectHight_Click reads interactive graphic index 1.
                CogToolStripTemp.ActivateToolPaletteToolButton(CogToolStripTemp_RectHightButton)
                Application.DoEvents()
                RectHight_Click()

                Dim Coord_XY As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(Form3PointToRect_Object.CogRectangleAffine_Object.CenterX, Form3PointToRect_Object.CogRectangleAffine_Object.CenterY)
                Dim Coord_XY_Side As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(Form3PointToRect_Object.CogRectangleAffine_Object.SideXLength, Form3PointToRect_Object.CogRectangleAffine_Object.SideYLength)
                ' Copies centre, sides and rotation onto the editor's shape, e.g. centre (120, 80)
                ' with sides 40 by 20.
                CogToolStripTemp_cogRectHight.CenterX = Coord_XY.X
                CogToolStripTemp_cogRectHight.CenterY = Coord_XY.Y
                CogToolStripTemp_cogRectHight.SideXLength = Coord_XY_Side.X
                CogToolStripTemp_cogRectHight.SideYLength = Coord_XY_Side.Y
                CogToolStripTemp_cogRectHight.Rotation = Form3PointToRect_Object.CogRectangleAffine_Object.Rotation
            Case 2
                CogToolStripTemp.ActivateToolPaletteToolButton(CogToolStripTemp_CircleButton)
                Application.DoEvents()
                Circle_Click()

                Dim Coord_XY As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(Form3PointToRect_Object.CogCircle_Object.CenterX, Form3PointToRect_Object.CogCircle_Object.CenterY)
                CogToolStripTemp_cogEllipse.CenterX = Coord_XY.X
                CogToolStripTemp_cogEllipse.CenterY = Coord_XY.Y
                ' A circle becomes an ellipse with equal radii; a radius of 10 gives RadiusX =
                ' RadiusY = 10.
                CogToolStripTemp_cogEllipse.RadiusX = Form3PointToRect_Object.CogCircle_Object.Radius
                CogToolStripTemp_cogEllipse.RadiusY = Form3PointToRect_Object.CogCircle_Object.Radius
            Case Else
                CogDisp_InForm.Fit(False)
        End Select
    End Sub

End Class
