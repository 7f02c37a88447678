Imports CalneRen
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign

' HC_PMA behind the licence check: moved editor controls, then Subject; buttons clicked through OnClick.
Public Class HcPmaTests

    Private Shared Function Pma(t As CogPMAlignTool) As HC_PMA
        Dim c As New HC_PMA
        Answering(Sub() c.MovePMA_ToPanel(c.PMA_Inside))
        c.Subject(t)
        Return c
    End Function

    Private Shared Sub Click(ParamArray bs As Control())
        For Each b In bs
            EditorTests.Raise(b, "OnClick", EventArgs.Empty)
        Next
    End Sub

    <Fact>
    Public Sub JogPanel_ShowsForSelectedRegion_StepsMoveTurnAndSizeIt_HideHidesIt_NewRegionJoined()
        ' A 50 × 40 region centred at (60, 50); the mouse presses below hit its centre so the
        ' display selects it.
        Dim t As New CogPMAlignTool, r As New CogRectangleAffine With {.CenterX = 60, .CenterY = 50, .SideXLength = 50, .SideYLength = 40, .Interactive = True}
        t.Pattern.TrainImage = EditorTests.Picture()
        t.Pattern.TrainRegion = r
        Dim c = Pma(t)
        EditorTests.MouseAt(c.CogDisplayTrain, "OnMouseDown", 60, 50)
        EditorTests.MouseAt(c.CogDisplayTrain, "OnMouseUp", 60, 50)
        Assert.True(c.pnelMoveRecordBt.Visible)
        ' The display redraws the region of its record when a step moves it
        Dim Handle = c.CogDisplayTrain.Handle, Redraws = 0
        ' Reading Handle above makes the display create its window, so the Invalidated events
        ' raised by the steps can be counted.
        AddHandler c.CogDisplayTrain.Invalidated, Sub() Redraws += 1
        c.rb100.Checked = True
        Click(c.btUp, c.btLeft, c.bt_DRL, c.bt_BiggerRL, c.bt_BiggerUD)
        Assert.NotEqual(0, Redraws)
        c.rb005.Checked = True
        Click(c.btDown, c.btRight, c.bt_DLR, c.bt_SmallerLR, c.bt_SmallerUD, c.bt_SmallerUD)
        ' The numbers fit a step of 1 under rb100 and 0.05 under rb005: rotation 1 - 0.05 = 0.95
        ' degrees, side X 50 + 1 - 0.05 = 50.95, side Y 40 + 1 - 2 × 0.05 = 40.9, and each centre
        ' coordinate ends 0.95 above its start.
        Assert.Equal({60.95, 50.95, 50.95, 40.9, 0.95}, {r.CenterX, r.CenterY, r.SideXLength, r.SideYLength, r.Rotation * 180 / Math.PI}.Select(Function(v) Math.Round(v, 6)))
        Click(c.btHide)
        Assert.False(c.pnelMoveRecordBt.Visible)
        ' Choosing entry 0 replaces the rectangle with a circle as the train region and clears the
        ' rectangle object.
        c.mComboBoxTrainFiel.SelectedIndex = 0
        Assert.Same(t.Pattern.TrainRegion, c.CogCircle_Object)
        Assert.Null(c.CogRectangleAffine_Object)
    End Sub

    ''' <summary>Centre (90, 70): white inside radius 15, black to 25, white to 40, black outside.</summary>
    <Fact>
    Public Sub FindCircle_OnRing_MovesCircleToCentre_DiameterByPolarityAndLimit()
        ' The guess circle starts off centre at (96, 66) with radius 30; the three ellipses are
        ' centred at (90, 70) with radii 40, 25 and 15.
        Dim t As New CogPMAlignTool, ci As New CogCircle With {.CenterX = 96, .CenterY = 66, .Radius = 30}
        Using b As New Bitmap(200, 150), g = Graphics.FromImage(b)
            g.Clear(Color.Black)
            g.FillEllipse(Brushes.White, 50, 30, 80, 80)
            g.FillEllipse(Brushes.Black, 65, 45, 50, 50)
            g.FillEllipse(Brushes.White, 75, 55, 30, 30)
            t.Pattern.TrainImage = New CogImage8Grey(b)
        End Using
        t.Pattern.TrainRegion = ci
        Dim c = Pma(t), found As New List(Of Double)
        Dim find = Sub()
                       Click(c.btFindCenterFromCircle)
                       Assert.InRange(ci.CenterX, 89.5, 90.5)
                       Assert.InRange(ci.CenterY, 69.5, 70.5)
                       ' Reads the number that starts at the fifth character of the label and
                       ' records it as the diameter found.
                       found.Add(Val(Mid(c.lbFindCircle.Text, 5)))
                   End Sub
        find()
        c.rbInIs_Hei.Checked = True
        find()
        c.rbInIs_Bai.Checked = True
        c.cbLimitR.Checked = True
        c.nbUpDown.Value = 10
        ci.Radius = 40
        find()
        ' Default gives 30, the inner white disc; with the inside set to black the black ring's
        ' edge, 50; with the inside white, the limit on at 10 and the radius set to 40, the outer
        ' white edge, 80.
        Assert.Equal({30, 50, 80}, found.Select(Function(d) Math.Round(d)))
    End Sub

    <Fact>
    Public Sub DefaultAndCheckButtons_RaiseTheirEventsWithTheTool()
        Dim t As New CogPMAlignTool, c = Pma(t), setT As CogPMAlignTool = Nothing, checkT As CogPMAlignTool = Nothing
        AddHandler c.HC_SetDefaulPram_Click, Sub(x) setT = x
        AddHandler c.HC_CheckDefaulPram_Click, Sub(x) checkT = x
        Click(c.btSetDefaulPram)
        Assert.Same(t, setT)
        ' The set button raises only its own event; the check event is still unraised.
        Assert.Null(checkT)
        Click(c.btCheckDefaulPram)
        Assert.Same(t, checkT)
    End Sub

    <Fact>
    Public Sub RetrainStep1_TakesInputImage_OriginOnFoundPattern_OrSaysNotFound()
        Dim t As New CogPMAlignTool, old = EditorTests.Picture(), img = EditorTests.Picture(30, 20)
        t.Pattern.TrainImage = old
        t.Pattern.TrainRegion = New CogRectangleAffine With {.CenterX = 60, .CenterY = 50, .SideXLength = 50, .SideYLength = 40}
        t.Pattern.Origin.TranslationX = 40
        t.Pattern.Origin.TranslationY = 35
        t.Pattern.Train()
        ' A blank input image has no pattern, so retraining must stop with a single message and
        ' keep the old training image.
        t.InputImage = New CogImage8Grey(New Bitmap(200, 150))
        Dim c = Pma(t)
        Answering(Sub() Click(c.btTrainAgain))
        Assert.Single(Messages)
        Assert.Same(old, t.Pattern.TrainImage)
        t.InputImage = img
        Click(c.btTrainAgain)
        Assert.Same(img, t.Pattern.TrainImage)
        ' The new origin (70, 55) is the old origin (40, 35) plus the (30, 20) passed to Picture.
        Assert.Equal(70, t.Pattern.Origin.TranslationX, 0)
        Assert.Equal(55, t.Pattern.Origin.TranslationY, 0)
    End Sub

    <Fact>
    Public Sub InputDisplay_KeepsOneCrosshairOverRuns_TrainStateTimerWithoutEditor()
        Dim t As New CogPMAlignTool With {.InputImage = EditorTests.Picture()}, c = Pma(t), editor = c.PMA_Inside
        t.Run()
        t.Run()
        Assert.IsType(Of CogPointMarker)(c.CogRecordDisplayInput.StaticGraphics(0))
        ' After two runs the display holds one static graphic, a point marker, and no second one.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() c.CogRecordDisplayInput.StaticGraphics(1))
        c.PMA_Inside = Nothing
        Try
            ' The timer tick runs with the editor removed, and the Finally puts the editor back
            ' whether or not the tick throws.
            GetType(HC_PMA).GetMethod("Timer1_Tick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {Nothing, EventArgs.Empty})
        Finally
            c.PMA_Inside = editor
        End Try
    End Sub

    <Fact>
    Public Sub CommonAngle_SetsAngleRange()
        Dim t As New CogPMAlignTool
        t.RunParams.ZoneAngle.Low = -0.1
        t.RunParams.ZoneAngle.High = 0.1
        Dim c = Pma(t)
        c.ComboBox1.SelectedIndex = 4
        ' Starting from ±0.1 radians, entry 4 sets the zone to ±45 degrees; converting to degrees
        ' and rounding to six places lets π/4 compare equal to 45.
        Assert.Equal({-45.0, 45.0}, {t.RunParams.ZoneAngle.Low, t.RunParams.ZoneAngle.High}.Select(Function(a) Math.Round(a * 180 / Math.PI, 6)))
    End Sub

End Class
