Imports CalneRen
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign

' The pattern (an L with a grey disc) is trained in a 50 x 40 region around (60, 50), with the origin at its centre,
' and searched in an image where it sits at (150, 110), turned by the given angle.
Public Class PMAlignTests

    ''' <summary>
    ''' The L (two white bars) and the grey disc are drawn around (x, y) after rotating by deg about
    ''' that point, on a dark grey background.
    ''' </summary>
    Private Shared Function Scene(x As Single, y As Single, deg As Single) As CogImage8Grey
        Using b As New Bitmap(240, 180), g = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(60, 60, 60))
            g.TranslateTransform(x, y)
            g.RotateTransform(deg)
            g.FillRectangle(Brushes.White, -20, -15, 40, 10)
            g.FillRectangle(Brushes.White, -20, -15, 10, 30)
            g.FillEllipse(Brushes.Gray, 2, 0, 14, 14)
            Return New CogImage8Grey(b)
        End Using
    End Function

    ''' <summary>
    ''' The training region spans -25..25 and -20..20 around (60, 50), which covers the shape's
    ''' -20..16 by -15..15 extent, and the origin at (60, 50) makes the found pose the shape's
    ''' centre.
    ''' </summary>
    Private Shared Function TrainedTool(deg As Single) As CogPMAlignTool
        Dim t As New CogPMAlignTool
        t.Pattern.TrainImage = Scene(60, 50, 0)
        t.Pattern.TrainRegion = New CogRectangleAffine With {.CenterX = 60, .CenterY = 50, .SideXLength = 50, .SideYLength = 40}
        t.Pattern.Origin.TranslationX = 60
        t.Pattern.Origin.TranslationY = 50
        t.Pattern.Train()
        t.InputImage = Scene(150, 110, deg)
        Return t
    End Function

    Private Shared Function Found(t As CogPMAlignTool) As Double()
        Dim ok As Boolean, x, y, a As Double, n As Integer
        t.Run()
        ' Results are read in degrees with NoInverse and False; the method sets ok, and Found
        ' returns Nothing when ok is False.
        Call New OtherFunction.GetPMAResults(New OtherFunction.PMAResultsInverseModle(OtherFunction.InverseModle_Enm.NoInverse, False)).GetPMAResults_Deg(t, ok, x, y, a, n)
        Return If(ok, {x, y, a}, Nothing)
    End Function

    <Fact>
    Public Sub GetPMAResults_FindsTrainedPatternShiftedTurnedAndOnlyInSearchRegion()
        Dim t = TrainedTool(0)
        Assert.True(t.Pattern.Trained)
        Assert.Equal({150.0, 110.0, 0.0}, Found(t))
        ' A search circle of radius 30 around (60, 50), where the input image holds no pattern, so
        ' nothing may be found there.
        t.SearchRegion = New CogCircle With {.CenterX = 60, .CenterY = 50, .Radius = 30}
        Assert.Null(Found(t))

        t = TrainedTool(30)
        ' A ±π/4 zone, i.e. ±45 degrees, so the 30 degree turn lies inside the allowed angle
        ' range.
        t.RunParams.ZoneAngle.Low = -Math.PI / 4
        t.RunParams.ZoneAngle.High = Math.PI / 4
        Dim r = Found(t)
        Assert.InRange(r(0), 149, 151)
        Assert.InRange(r(1), 109, 111)
        Assert.InRange(r(2), 28.5, 31.5)
    End Sub

    <Fact>
    Public Sub GetPMAResults_SwapsThePoseMappedIntoTheNamedSpace_KeepsFractionsUnderCommaCulture()
        Dim t = TrainedTool(0), fix As New CalibFix.CogFixtureTool With {.InputImage = t.InputImage}
        fix.RunParams.UnfixturedFromFixturedTransform.TranslationX = 100
        fix.Run()
        t.InputImage = fix.OutputImage
        ' The tool runs in the "." space, and the pose is asked for in "Fixture" below.
        t.InputImage.SelectedSpaceName = "."
        t.Run()
        Dim ok As Boolean, x, y, a As Double, n As Integer
        Call New OtherFunction.GetPMAResults(New OtherFunction.PMAResultsInverseModle(OtherFunction.InverseModle_Enm.NoInverse, True)).GetPMAResults_Deg(t, ok, x, y, a, n, "Fixture")
        ' With a fixture offset of 100, the pattern at (150, 110) sits at (50, 110) in fixture
        ' space; the True flag gives it back swapped as (110, 50).
        Assert.Equal({110.0, 50.0}, {x, y})
        t = TrainedTool(30)
        t.RunParams.ZoneAngle.Low = -Math.PI / 4
        t.RunParams.ZoneAngle.High = Math.PI / 4
        t.Run()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the decimal separator is a comma; the expected 0.523599 is 30 degrees in
        ' radians (π/6) to six places, so the fraction must survive the culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Call New OtherFunction.GetPMAResults(New OtherFunction.PMAResultsInverseModle(OtherFunction.InverseModle_Enm.NoInverse, False)).GetPMAResults_Reg(t, ok, x, y, a, n)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal(0.523599, a)
    End Sub

    <Fact>
    Public Sub PMA_RecordMove_PutsResultRecordOnNewPoint()
        Dim t = TrainedTool(0), disp As New CogRecordDisplay With {.Size = New Size(300, 200)}
        t.Run()
        Dim m As New PMA_RecordMove
        m.MovePmaRecordToDisplay(t, New OtherFunction.PMAResultsInverseModle(OtherFunction.InverseModle_Enm.NoInverse, False), disp, True,
                                 New Coord_T_Coord.Coord_XYA(20, 30, 90), New FXPLC.D_DoubleString("2"), False, CogCompositeShapeDOFConstants.All)
        ' The moved record is added to the display's interactive graphics under this name and is
        ' the only item there.
        Assert.Equal(0, disp.InteractiveGraphics.FindItem("PMA_Record_ResultsFeatures", Display.CogDisplayZOrderConstants.Back))
        Dim x, y As Double
        ' Mapping the found position (150, 110) through the record's transform must land on the
        ' requested point (20, 30).
        m.tmpRecord.ParentFromChildTransform.MapPoint(150, 110, x, y)
        Assert.Equal(20, x, 6)
        Assert.Equal(30, y, 6)
    End Sub

    <Fact>
    Public Sub PMA_TrainRecordMove_PutsTrainRecordOnNewPointAndLeavesToolAlone()
        Dim t = TrainedTool(0), disp As New CogRecordDisplay With {.Size = New Size(300, 200)}, input = t.InputImage
        t.Run()
        Dim m As New PMA_TrainRecordMove
        m.MovePmaTrainRecordToDisplay(t, New OtherFunction.PMAResultsInverseModle(OtherFunction.InverseModle_Enm.NoInverse, False), disp, False,
                                      New Coord_T_Coord.Coord_XYA(5, 7, 0), New FXPLC.D_DoubleString("1"), False, CogCompositeShapeDOFConstants.All)
        Assert.Equal(0, disp.InteractiveGraphics.FindItem("PMA_TrainRecordMove", Display.CogDisplayZOrderConstants.Back))
        Dim x, y As Double
        ' The train centre (60, 50) maps onto the requested point (5, 7).
        m.tmpRecord.ParentFromChildTransform.MapPoint(60, 50, x, y)
        Assert.Equal(5, x, 6)
        Assert.Equal(7, y, 6)
        ' Moving the train record changes neither the tool's input image nor its result, still at
        ' X 150.
        Assert.Same(input, t.InputImage)
        Assert.Equal(150, t.Results(0).GetPose.TranslationX, 6)
    End Sub

End Class
