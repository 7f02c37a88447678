Imports System.Reflection
Imports CalneRen
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign

Public Class EditorTests

    ''' <summary>200 x 150, dark grey with a white L whose corner is at (40 + dx, 35 + dy).</summary>
    Friend Shared Function Picture(Optional dx As Integer = 0, Optional dy As Integer = 0) As CogImage8Grey
        ' The white L is a 40 x 10 bar and a 10 x 30 bar sharing their top-left corner, on a grey
        ' of 60.
        Using b As New Bitmap(200, 150), g = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(60, 60, 60))
            g.FillRectangle(Brushes.White, 40 + dx, 35 + dy, 40, 10)
            g.FillRectangle(Brushes.White, 40 + dx, 35 + dy, 10, 30)
            Return New CogImage8Grey(b)
        End Using
    End Function

    Friend Shared Sub Raise(c As Control, what As String, e As EventArgs)
        ' GetMethod with NonPublic finds protected On... handlers inherited from base classes, so
        ' tests can fire events without real input; an unknown name gives Nothing and Invoke then
        ' fails.
        c.GetType().GetMethod(what, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ''' <summary>A left-button mouse event on the display at (x, y) of the image space sp.</summary>
    Friend Shared Sub MouseAt(d As CogDisplayBase, what As String, x As Double, y As Double, Optional sp As String = ".")
        Dim sx, sy As Double
        ' The transform maps from space sp to the display's "*" space, and CInt rounds the result
        ' to whole display pixels.
        d.GetTransform("*", sp).MapPoint(x, y, sx, sy)
        Raise(d, what, New MouseEventArgs(MouseButtons.Left, 1, CInt(sx), CInt(sy), 0))
    End Sub

    ''' <summary>Runs show, which opens f as a dialog, and act once f is up; act ends the dialog (else f is closed).</summary>
    Private Shared Sub InDialog(f As Form, show As Action, act As Action)
        Dim err As Exception = Nothing, h As EventHandler = Nothing
        h = Sub()
                ' VisibleChanged also fires when the dialog hides, so only the first showing runs
                ' act, and the handler removes itself.
                If Not f.Visible Then Return
                RemoveHandler f.VisibleChanged, h
                ' BeginInvoke posts act into the dialog's own message loop, so it runs after show
                ' has opened the modal dialog; a failure is kept and the dialog closed so that
                ' show can return and the failure is rethrown.
                f.BeginInvoke(Sub()
                                  Try
                                      act()
                                  Catch ex As Exception
                                      err = ex
                                      f.Close()
                                  End Try
                              End Sub)
            End Sub
        AddHandler f.VisibleChanged, h
        show()
        If err IsNot Nothing Then Throw err
    End Sub

    <Fact>
    Public Sub Form3PointToRect_RectangleAndCircleFromThreePoints_OpenerEnabledAgain()
        Dim f As New Form3PointToRect, d = f.CogRecord3PointToRect, opener As New Form
        ' The opener is shown first so the test can check that it is enabled again after each
        ' dialog ends.
        opener.Show()
        InDialog(f, Sub() f.ShowForm_King(Picture()), Sub()
                                                          ' P1 (40, 50) and P2 (140, 50) give the 100-long
                                                          ' side; the third point is moved to and clicked
                                                          ' below that line.
                                                          MouseAt(d, "OnMouseDown", 40, 50)
                                                          MouseAt(d, "OnMouseDown", 140, 50)
                                                          MouseAt(d, "OnMouseMove", 140, 60)
                                                          MouseAt(d, "OnMouseDown", 140, 60)
                                                          f.btSetOK.PerformClick()
                                                      End Sub)
        Assert.Equal(1, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        Assert.True(opener.Enabled)
        With f.CogRectangleAffine_Object
            Assert.Equal(90, .CenterX, 0)
            ' The centre lies 15 below the P1-P2 line, half the expected 30 side.
            Assert.Equal(65, .CenterY, 0)
            Assert.Equal(100, .SideXLength, 0)
            Assert.Equal(30, .SideYLength, 0)
        End With
        InDialog(f, Sub() f.ShowForm_King(Picture()), Sub()
                                                          f.rb3pointDrawCircle.Checked = True
                                                          ' The three points all lie 40 from (100, 75), which
                                                          ' the test expects as centre and radius.
                                                          MouseAt(d, "OnMouseDown", 60, 75)
                                                          MouseAt(d, "OnMouseDown", 100, 35)
                                                          MouseAt(d, "OnMouseMove", 140, 75)
                                                          MouseAt(d, "OnMouseDown", 140, 75)
                                                          f.btSetOK.PerformClick()
                                                      End Sub)
        Assert.Equal(2, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        Assert.Equal(100, f.CogCircle_Object.CenterX, 0)
        Assert.Equal(75, f.CogCircle_Object.CenterY, 0)
        Assert.Equal(40, f.CogCircle_Object.Radius, 0)
        ' OK above, Cancel and the window's X here: each ends the dialog with the opener enabled again
        For Each ending As Action In {Sub() f.btCancel.PerformClick(), Sub() f.Close()}
            InDialog(f, Sub() f.ShowForm_King(Picture()), ending)
            Assert.Equal(0, f.DrawResult_0AllNG_1RectOK_2CircleOK)
            Assert.True(opener.Enabled)
        Next
        opener.Dispose()
    End Sub

    <Fact>
    Public Sub Form3PointToRect_RectangleOnCursorSide_NoneFromCoincidingPoints()
        Dim f As New Form3PointToRect, d = f.CogRecord3PointToRect
        ' Clicks P1 and P2, moves to and clicks the third point, confirms
        Dim DrawRect = Sub(p As Integer())
                           InDialog(f, Sub() f.ShowForm_King(Picture()), Sub()
                                                                             MouseAt(d, "OnMouseDown", p(0), p(1))
                                                                             MouseAt(d, "OnMouseDown", p(2), p(3))
                                                                             MouseAt(d, "OnMouseMove", p(4), p(5))
                                                                             MouseAt(d, "OnMouseDown", p(4), p(5))
                                                                             f.btSetOK.PerformClick()
                                                                         End Sub)
                       End Sub
        ' P2 left of P1 on a flat line, then P2 above P1: the rectangle lies towards the cursor
        DrawRect({140, 50, 40, 50, 40, 60})
        Assert.Equal(1, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        ' The cursor below the line puts the centre 15 below it, at 65, as when P1 was on the
        ' left.
        Assert.Equal(65, f.CogRectangleAffine_Object.CenterY, 0)
        DrawRect({40, 120, 40, 20, 50, 20})
        Assert.Equal(1, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        ' With P1 under P2 on x 40 and the cursor to the right, the centre lies 15 right of the
        ' line, at 55.
        Assert.Equal(55, f.CogRectangleAffine_Object.CenterX, 0)
        ' The cursor left on P2, or P1 and P2 on one spot (also in the enlarged mode): no rectangle
        DrawRect({40, 50, 140, 50, 140, 50})
        Assert.Equal(0, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        DrawRect({40, 50, 40, 50, 140, 60})
        Assert.Equal(0, f.DrawResult_0AllNG_1RectOK_2CircleOK)
        f.rb3pointDrawRectBigger.Checked = True
        DrawRect({40, 50, 40, 50, 140, 60})
        Assert.Equal(0, f.DrawResult_0AllNG_1RectOK_2CircleOK)
    End Sub

    <Fact>
    Public Sub PicGetForm_CapturesTheDraggedAreaWithoutItsOutline()
        Dim f As New PicGetForm
        f.Show()
        Dim pb As PictureBox = f.GetType().GetField("Pb", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
        ' A copy of the shown image is taken before the drag, because the form is disposed once
        ' the mouse is released.
        Dim shown As Bitmap = pb.Image.Clone()
        ' The drag runs from (100, 80) to (301, 201); the capture is expected to start one pixel
        ' inside it, at (101, 81), and to be 196 x 116.
        Raise(pb, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 80, 0))
        Raise(pb, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 301, 201, 0))
        Raise(pb, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 301, 201, 0))
        Assert.True(f.IsDisposed)
        Using b As Bitmap = f.Bitmap_memory
            Assert.Equal(New Size(196, 116), b.Size)
            For y = 0 To b.Height - 1
                For x = 0 To b.Width - 1
                    Assert.Equal(shown.GetPixel(101 + x, 81 + y).ToArgb(), b.GetPixel(x, y).ToArgb())
                Next
            Next
        End Using
        shown.Dispose()
    End Sub

    <Fact>
    Public Sub FormTrainImageMask_WritesBrushAndShapeIntoPatternMask()
        Dim t As New CogPMAlignTool, f As New FormTrainImageMask
        t.Pattern.TrainImage = Picture()
        InDialog(f, Sub() f.InitionAndShowDialog(t), Sub()
                                                         ' The click lands at (20.5, 20.5) of the image's "#"
                                                         ' space and uses the tool that is active when the
                                                         ' dialog opens.
                                                         MouseAt(f.CogDisp_InForm, "OnMouseDown", 20.5, 20.5, "#")
                                                         ' The second palette button adds the shape that the
                                                         ' test then finds at graphics index 1 and resizes to
                                                         ' 40 x 20 about (120, 100).
                                                         DirectCast(f.CogToolStripTemp.ToolPaletteToolButtons(1), ToolStripItem).PerformClick()
                                                         Dim r As CogRectangleAffine = f.cogDisp.InteractiveGraphics(1)
                                                         r.CenterX = 120
                                                         r.CenterY = 100
                                                         r.SideXLength = 40
                                                         r.SideYLength = 20
                                                         ' The test relies on the dialog closing to write the
                                                         ' brush stroke and the shape into TrainImageMask.
                                                         f.Close()
                                                     End Sub)
        Using m = t.Pattern.TrainImageMask.ToBitmap()
            ' R is expected to be 0 at (20, 20), at (35, 5) and inside the rectangle at (120,
            ' 100), but 255 at (60, 100) and at (120, 115), which is 15 below the centre and
            ' outside the 20-high rectangle.
            Assert.Equal({0, 0, 0, 255, 255}, {m.GetPixel(20, 20), m.GetPixel(35, 5), m.GetPixel(120, 100), m.GetPixel(60, 100), m.GetPixel(120, 115)}.Select(Function(p) CInt(p.R)))
        End Using
    End Sub

    <Fact>
    Public Sub HC_PMA_SubjectShowsImagesAndRunsTool_MovedControlsDriveIt()
        Dim img = Picture(), t As New CogPMAlignTool With {.InputImage = img}
        t.Pattern.TrainImage = img
        t.Pattern.TrainRegion = New CogRectangleAffine With {.CenterX = 60, .CenterY = 50, .SideXLength = 50, .SideYLength = 40}
        ' The trained region of 50 x 40 about (60, 50) covers the L's corner at (40, 35).
        t.Pattern.Train()
        Dim c As New HC_PMA
        Answering(Sub() c.MovePMA_ToPanel(c.PMA_Inside))
        Assert.Empty(Messages)
        ' Subject shows the same input image in both displays and runs the tool, giving one result
        ' and one grid row.
        c.Subject(t)
        Assert.Same(img, c.CogRecordDisplayInput.Image)
        Assert.Same(img, c.CogDisplayTrain.Image)
        Assert.Equal(1, t.Results.Count)
        ' The result grid is found by the name grdResults among the controls of
        ' grdPMAlignResults's parent.
        Assert.Equal(1, DirectCast(c.grdPMAlignResults.Parent.Controls("grdResults"), DataGridView).Rows.Count)
        c.numAcceptThresholdIn.Value = 0.8D
        c.ComboBoxRegionSearch.SelectedIndex = 4
        c.mComboBoxTrainFiel.SelectedIndex = 0
        ' After these control changes the pattern is expected to be untrained until the train
        ' button is clicked.
        Assert.False(t.Pattern.Trained)
        ' The train click is expected to train with a circle region, a search rectangle centred at
        ' X 100, threshold 0.8 and run algorithm value 2.
        Raise(c.btnTrainIn, "OnClick", EventArgs.Empty)
        Assert.True(t.Pattern.Trained)
        Assert.IsType(Of CogCircle)(t.Pattern.TrainRegion)
        Assert.Equal(100, DirectCast(t.SearchRegion, CogRectangleAffine).CenterX)
        Assert.Equal(0.8, t.RunParams.AcceptThreshold)
        Assert.Equal(2, CInt(t.RunParams.RunAlgorithm))
    End Sub

    <Fact>
    Public Sub HC_PMA_Load_WithoutLicenceDisposesAndMovesNothing()
        Dim c As New HC_PMA
        ' OnLoad raised on its own is expected to dispose the control, leaving PMA_Inside and
        ' btnTrainIn Nothing.
        Raise(c, "OnLoad", EventArgs.Empty)
        Assert.True(c.IsDisposed)
        Assert.Null(c.PMA_Inside)
        Assert.Null(c.btnTrainIn)
    End Sub

    <Fact>
    Public Sub CogDisplay_ContextMenuStrip_WithoutLicenceLeavesMenuAlone()
        ' The item texts are taken before the helper is made, so the assert can show that the menu
        ' is unchanged and every item is still available.
        Dim d As New CogRecordDisplay, texts = d.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList()
        Dim m As New DisplayContrlSub.CogDisplay_ContextMenuStrip(d, True)
        Assert.Equal(texts, d.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        Assert.All(d.ContextMenuStrip.Items.Cast(Of ToolStripItem), Sub(i) Assert.True(i.Available))
    End Sub

End Class
