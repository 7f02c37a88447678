Imports CalneRen
Imports Cognex.VisionPro

Public Class CognexTests

    ''' <summary>A grey image w x h, black but for the given bright pixels.</summary>
    Private Shared Function GreyImage(w As Integer, h As Integer, ParamArray bright As Point()) As CogImage8Grey
        Using b As New Bitmap(w, h)
            Using g = Graphics.FromImage(b)
                g.Clear(Color.Black)
            End Using
            For Each p In bright
                b.SetPixel(p.X, p.Y, Color.White)
            Next
            Return New CogImage8Grey(b)
        End Using
    End Function

    ''' <summary>The pixels of an image brighter than middle grey.</summary>
    Private Shared Function BrightPixels(img As ICogImage) As List(Of Point)
        Dim r As New List(Of Point)
        Using b = DirectCast(img, CogImage8Grey).ToBitmap()
            ' Rows are scanned top to bottom and each row left to right, so the list is ordered by
            ' Y then X; assertions that compare whole arrays rely on this order.
            For y = 0 To b.Height - 1
                For x = 0 To b.Width - 1
                    If b.GetPixel(x, y).R > 128 Then r.Add(New Point(x, y))
                Next
            Next
        End Using
        Return r
    End Function

    <Fact>
    Public Sub DisplayMeaserLine_AddsMeasuringLinesOnClick()
        Dim disp As New CogRecordDisplay With {.Size = New Size(400, 200), .Image = GreyImage(200, 100)}
        Dim chk As New CheckBox
        Dim m As New DisplayMeaserLine(chk, disp, New Point(0, 0), New Point(400, 200), 2.0, True)
        ' The box is checked before the click; the click is then expected to add both static
        ' lines, A and B, at the top of the display's graphics.
        chk.Checked = True
        EditorTests.Raise(disp, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Dim i = disp.InteractiveGraphics.FindItem("LineStaticBackSeeTrigA", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top)
        Assert.NotEqual(-1, i)
        Assert.NotEqual(-1, disp.InteractiveGraphics.FindItem("LineStaticBackSeeTrigB", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top))
        ' The tip text is checked only by its start and one contained part, so further text in it
        ' does not fail the test.
        Assert.StartsWith("长度为:0.000", disp.InteractiveGraphics(i).TipText)
        Assert.Contains("箭头坐标:(500.000 ，500.000)", disp.InteractiveGraphics(i).TipText)
    End Sub

    <Fact>
    Public Sub PinTuZhenLei_PlacesMarkWithCrossAndLabel()
        Dim disp As New CogRecordDisplay With {.Size = New Size(400, 200), .Image = GreyImage(200, 100)}
        Dim marks As New ArrayList
        For i = 0 To 5
            ' Six hidden circles, indices 0 to 5; the first added mark is expected in marks(1) and
            ' named Mark1, so index 0 is not used here.
            marks.Add(New C_PinTu.HC_CogCircle(i, "Mark", disp) With {.Visible = False})
        Next
        Dim p As New C_PinTu.PinTuZhenLei(disp, marks, "Mark")
        Assert.Equal("添加一个Mark点", disp.ContextMenuStrip.Items(1).Text)
        Assert.Contains(disp.ContextMenuStrip.Items.Cast(Of ToolStripItem)(), Function(it) it.Text = "1、鼠标指针【可框选多个点】")
        p.AddNewPointMark(New Coord_T_Coord.Coord_XY(30, 40))
        Dim c As C_PinTu.HC_CogCircle = marks(1)
        Assert.True(c.Visible)
        For Each g In {"圆Mark1", "十字架Mark1", "文字Mark1"}
            Assert.NotEqual(-1, disp.InteractiveGraphics.FindItem(g, Cognex.VisionPro.Display.CogDisplayZOrderConstants.Back))
        Next
        ' Moving the circle's centre is expected to move its cross with it and rewrite the tip
        ' text; Y stays at 40 from the added point.
        c.CenterX = 60
        Assert.Equal(60.0, c.cross.X)
        Assert.Equal("中心坐标:(60 ,40)", c.TipText)
    End Sub

    ''' <summary>
    ''' Sequential layout keeps the fields in the order of X11's XKeyEvent, with pointer-sized
    ''' members as IntPtr; pad adds 16 longs of room after the key fields.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
    Private Structure XKeyEvent
        Public type As Integer
        Public serial As IntPtr
        Public send_event As Integer
        Public display, window, root, subwindow, time As IntPtr
        Public x, y, x_root, y_root As Integer
        Public state, keycode As UInteger
        Public same_screen As Integer
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> Public pad As Long()
    End Structure
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (d As IntPtr) As Integer
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (d As IntPtr, keysym As IntPtr) As Byte
    Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ByRef ev As XKeyEvent) As Integer

    ''' <summary>Runs act with the left Ctrl key held down, pressed and released through the X server on c's window.</summary>
    Private Shared Sub WithCtrl(c As Control, act As Action)
        Dim key = Sub(down As Boolean)
                      Dim d = XOpenDisplay(IntPtr.Zero)
                      ' The event type picks press or release from down; the keycode comes from
                      ' the Ctrl keysym through the display just opened, and pad must hold 16
                      ' elements to match SizeConst.
                      Dim ev As New XKeyEvent With {.type = If(down, 2, 3), .display = d, .window = c.Handle, .keycode = XKeysymToKeycode(d, New IntPtr(&HFFE3)), .same_screen = 1, .pad = New Long(15) {}}
                      XSendEvent(d, c.Handle, True, New IntPtr(3), ev)
                      XCloseDisplay(d)
                      ' Up to 100 rounds of message pumping and 10 ms sleeps, about one second,
                      ' wait until the framework sees Ctrl in the wanted state; the assert then
                      ' fails if it never did.
                      For i = 1 To 100
                          Application.DoEvents()
                          If My.Computer.Keyboard.CtrlKeyDown = down Then Exit For
                          Threading.Thread.Sleep(10)
                      Next
                      Assert.Equal(down, My.Computer.Keyboard.CtrlKeyDown)
                  End Sub
        key(True)
        Try
            act()
        Finally
            key(False)
        End Try
    End Sub

    <Fact>
    Public Sub PinTuZhenLei_CVL_CtrlDragSelectsBoxedMarks_CtrlClickSelectsNone()
        ' The display sits on a shown form so its Handle is a real window the key events can be
        ' sent to.
        Dim f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Point.Empty, .Size = New Size(500, 300)}
        Dim disp As New CogRecordDisplay With {.Size = New Size(400, 200), .Image = GreyImage(200, 100)}
        f.Controls.Add(disp)
        f.Show()
        Dim marks As New ArrayList
        For i = 0 To 12
            marks.Add(New C_PinTu_CVL.HC_CogCircle_CVL(i, "Mark", disp) With {.Visible = False})
        Next
        Dim p As New C_PinTu_CVL.PinTuZhenLei_CVL(disp, marks, "Mark")
        ' The two marks are expected in marks(1) and marks(2): the drag box from (10, 10) to (60,
        ' 50) holds only (30, 30), while (100, 60) lies outside it.
        p.AddNewPointMark(New Coord_T_Coord.Coord_XY(30, 30))
        p.AddNewPointMark(New Coord_T_Coord.Coord_XY(100, 60))
        WithCtrl(disp, Sub()
                           EditorTests.MouseAt(disp, "OnMouseDown", 10, 10)
                           EditorTests.MouseAt(disp, "OnMouseMove", 60, 50)
                           EditorTests.MouseAt(disp, "OnMouseUp", 60, 50)
                           ' A click without a drag, whose spot and the last drag's end would box mark 2
                           EditorTests.MouseAt(disp, "OnMouseDown", 140, 90)
                           EditorTests.MouseAt(disp, "OnMouseUp", 140, 90)
                       End Sub)
        ' The boxed mark 1 is expected blue and mark 2 red, so the plain click must not change
        ' mark 2 the way the drag changed mark 1.
        Assert.Equal({CogColorConstants.Blue, CogColorConstants.Red}, {marks(1).Color, marks(2).Color})
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Vpp_ToolGroupSavedAndLoadedBack()
        Dim path = IO.Path.GetTempFileName()
        Dim grp As New Cognex.VisionPro.ToolGroup.CogToolGroup
        grp.Tools("Affine") = New Cognex.VisionPro.ImageProcessing.CogAffineTransformTool With {.Region = New CogRectangleAffine With {.CenterX = 12}}
        SaveCogObjectToVPP(grp, path)
        Dim back = HC_Cog_CreateToolGroup_From_VPP_ToolGroup(path)
        ' The affine tool's region CenterX of 12 survives saving the group and loading it back,
        ' and the tool is found again by its name Affine.
        Assert.Equal(12.0, DirectCast(HC_Cog_CreateCogTool_From_ToolGroup(back, "Affine"), Cognex.VisionPro.ImageProcessing.CogAffineTransformTool).Region.CenterX)
        IO.File.WriteAllText(path, "not a vision file")
        ' A file that is not a vision file is expected to give Nothing and exactly one message
        ' rather than an exception.
        Answering(Sub() back = HC_Cog_CreateToolGroup_From_VPP_ToolGroup(path))
        Assert.Null(back)
        Assert.Single(Messages)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub Camera_StartedGrabHandsOverTheImage()
        Dim vpp = IO.Path.GetTempFileName(), bmp = IO.Path.GetTempFileName() & ".bmp"
        GreyImage(8, 6).ToBitmap().Save(bmp)
        ' A file acquisition FIFO pointed at the bitmap and saved as the .vpp lets HC_CogGetImage
        ' grab from that file rather than a camera.
        SaveCogObjectToVPP(New CogFileAcqFifo With {.ImageFileName = bmp}, vpp)
        Dim cam As New CogFunction.HC_CogGetImage(vpp), got As ICogImage = Nothing
        AddHandler cam.GetImage_ed, Sub(img) got = img
        cam.StartGetImage()
        ' GetImageFinish is already True and the handler has run when StartGetImage returns; the
        ' image is the 8 x 6 one, so its height is 6.
        Assert.True(cam.GetImageFinish)
        Assert.Equal(6, got.Height)
        IO.File.Delete(vpp)
        IO.File.Delete(bmp)
    End Sub

    <Fact>
    Public Sub Camera_DamagedFileGivesNoFifo_FailedGrabReachesCallerAndFreesTheFlag()
        Dim vpp = IO.Path.GetTempFileName(), cam As CogFunction.HC_CogGetImage = Nothing
        IO.File.WriteAllText(vpp, "not a vision file")
        ' A damaged .vpp is expected to leave mAcqFifo Nothing instead of throwing from the
        ' constructor.
        Answering(Sub() cam = New CogFunction.HC_CogGetImage(vpp))
        Assert.Null(cam.mAcqFifo)
        ' the camera's image file is missing, so the grab fails
        SaveCogObjectToVPP(New CogFileAcqFifo With {.ImageFileName = vpp & ".bmp"}, vpp)
        cam = New CogFunction.HC_CogGetImage(vpp)
        ' The IOException from the missing image file must reach the caller, with one message on
        ' the way, and GetImageFinish must be back to True so a later grab is not blocked.
        Answering(Sub() Assert.ThrowsAny(Of IO.IOException)(Sub() cam.StartGetImage()))
        Assert.Single(Messages)
        Assert.True(cam.GetImageFinish)
        IO.File.Delete(vpp)
    End Sub

    <Fact>
    Public Sub DisplayZoom_FitsTheDistanceOnANarrowDisplay()
        Dim disp As New CogRecordDisplay With {.Size = New Size(200, 400), .Image = GreyImage(100, 100)}, zoom As Double
        ' The expected zoom 4.0 equals the display's narrower side, 200, over the distance 50.
        GetDispayZoom(disp, 50, 0, zoom)
        Assert.Equal(4.0, zoom)
    End Sub

    <Fact>
    Public Sub ImageFile_SavedAndReadBack()
        Dim path = IO.Path.GetTempFileName() & ".bmp"
        HC_SaveCogImageTo_File(GreyImage(20, 10, New Point(7, 3)), path)
        Dim img = HC_CCOG_GetOnePictureFromPath(path, True)
        ' The single bright pixel comes back at (7, 3) and the width at 20, so saving and reading
        ' keep both place and size.
        Assert.Equal(New Point(7, 3), BrightPixels(img).Single())
        Assert.Equal(20, img.Width)
        Answering(Sub() img = HC_CCOG_GetOnePictureFromPath(path & ".missing"))
        Assert.Null(img)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub RotaAndMoveImgae_MovesAndTurnsTheSpot()
        ' Pixel centres sit at +0.5, so the spot (70, 40) has its centre 20 right of the image
        ' centre (50.5, 40.5); a move of (10, 5) puts it at pixel (80, 45).
        Dim img = GreyImage(101, 81, New Point(70, 40))
        Dim err = ""
        Dim moved = New AffineTransformImage().RotaAndMoveImgae(img, New PointF(50.5, 40.5), 0, 10, 5, err)
        Assert.Equal(New Point(80, 45), BrightPixels(moved).Single())
        ' turning the region by 90 degrees about the image centre turns the content back by 90 degrees
        moved = New AffineTransformImage().RotaAndMoveImgae(img, New PointF(50.5, 40.5), 90, 0, 0, err)
        ' After the 90-degree call the spot centre lies 20 above the image centre, at (50.5,
        ' 20.5), which is pixel (50, 20).
        Assert.Equal(New Point(50, 20), BrightPixels(moved).Single())
        Assert.Equal("", err)
    End Sub

    <Fact>
    Public Sub AffineTransformPMA_Image_CentresOnThePose()
        Dim img = GreyImage(101, 81, New Point(60, 30), New Point(60, 40))
        Dim err = ""
        ' The pose pixel (60, 30) is expected at (50, 40), and (60, 40), 10 below the pose, ends
        ' 10 to its right at (60, 40); both lie in row 40, so BrightPixels gives them in X order.
        Dim cut = New AffineTransformImage().AffineTransformPMA_Image(img, 60.5, 30.5, Math.PI / 2, 1, err)
        Assert.Equal("", err)
        Assert.Equal({New Point(50, 40), New Point(60, 40)}, BrightPixels(cut).ToArray())
    End Sub

    <Fact>
    Public Sub FlipRotate_TurnsAndFlipsAndReportsBadOperation()
        Dim f As New CogOneImageFlipRotate_Hc
        Dim img = GreyImage(4, 3, New Point(0, 0))
        Dim err = "x"
        ' Turning the 4 x 3 image gives one 3 wide and 4 high with the corner spot at (2, 0); err,
        ' set to x beforehand, is expected to be cleared.
        Dim turned = f.GetFlipRotateImage(img, Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants.Rotate90, err)
        Assert.Equal(New Point(2, 0), BrightPixels(turned).Single())
        Assert.Equal(4, turned.Height)
        Assert.Equal("", err)
        ' Flip moves the spot from the left edge to the right edge of the 4-wide image, to (3, 0);
        ' the err argument is left out here.
        Assert.Equal(New Point(3, 0), BrightPixels(f.GetFlipRotateImage(img, Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants.Flip)).Single())
        ' An operation value that the test expects the method to reject is reported through err
        ' rather than thrown.
        f.GetFlipRotateImage(img, CType(9, Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants), err)
        Assert.NotEqual("", err)
    End Sub

    <Fact>
    Public Sub PingTu_StitchesTilesInPlace()
        Dim tool As New PingTuTool
        For x = 1 To 2
            For y = 1 To 2
                tool.AddImage(New PingTuImage(GreyImage(10, 8, New Point(x, y + 2)).ToBitmap(), x, y))
            Next
        Next
        Dim big = tool.PingTu(Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants.None)
        Assert.Equal(New Size(20, 16), New Size(big.Width, big.Height))
        ' tile (X, Y) starts at ((X - 1) * 10, (2 - Y) * 8): Y = 1 is the bottom row
        Assert.Equal({New Point(1, 11), New Point(12, 11), New Point(1, 4), New Point(12, 4)}.OrderBy(Function(p) p.Y * 100 + p.X), BrightPixels(big))
        ' a new stitch releases the bitmap kept from the one before
        Dim kept As Bitmap = GetType(PingTuTool).GetField("SaveBmp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(tool)
        ' Reading Width of a disposed Bitmap throws ArgumentException, which shows that the second
        ' call freed the bitmap the first one kept in SaveBmp.
        tool.PingTu(Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants.None)
        Assert.Throws(Of ArgumentException)(Function() kept.Width)
    End Sub

    <Fact>
    Public Sub PointToPoint_MapsOkOntoNgAndBack()
        ' A fixed affine map; since four exact point pairs are fitted, both directions should
        ' reproduce it to 9 decimals, also at (4, 7), which is not one of the pairs.
        Dim toNg = Function(p As Coord_T_Coord.Coord_XY) New Coord_T_Coord.Coord_XY(2 * p.X + 0.5 * p.Y + 3, -0.3 * p.X + 1.5 * p.Y - 4)
        Dim ok = {New Coord_T_Coord.Coord_XY(0, 0), New Coord_T_Coord.Coord_XY(10, 0), New Coord_T_Coord.Coord_XY(10, 10), New Coord_T_Coord.Coord_XY(0, 10)}
        Dim ng = ok.Select(toNg).ToArray()
        Dim p2p As New PointToPointHC(ng(0), ng(1), ng(2), ng(3), ok(0), ok(1), ok(2), ok(3))
        For Each p In ok.Concat({New Coord_T_Coord.Coord_XY(4, 7)})
            Dim n = p2p.GetNG_FromOK(p), back = p2p.GetOK_FromNG(n)
            Assert.Equal(toNg(p).X, n.X, 9)
            Assert.Equal(toNg(p).Y, n.Y, 9)
            Assert.Equal(p.X, back.X, 9)
            Assert.Equal(p.Y, back.Y, 9)
        Next
        ' Points on one line have no fit: no object is made, in either class
        Dim line = Enumerable.Range(0, 4).Select(Function(i) New Coord_T_Coord.Coord_XY(i, i)).ToArray()
        Answering(Sub() Assert.ThrowsAny(Of Exception)(Function() New PointToPointHC(line(0), line(1), line(2), line(3), line(0), line(1), line(2), line(3))))
        Answering(Sub() Assert.ThrowsAny(Of Exception)(Function() New PointToPointOnlyOK2NG_HC(line(0), line(1), line(2), line(3), line(0), line(1), line(2), line(3))))
    End Sub

End Class
