Imports CalneRen
Imports Cognex.VisionPro

Public Class CognexPart1Tests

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
            For y = 0 To b.Height - 1
                For x = 0 To b.Width - 1
                    If b.GetPixel(x, y).R > 128 Then r.Add(New Point(x, y))
                Next
            Next
        End Using
        Return r
    End Function

    Private Shared Sub RaiseMouse(c As Control, name As String, x As Integer, y As Integer)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub DisplayMeaserLine_AddsMeasuringLinesOnClick()
        Dim disp As New CogRecordDisplay With {.Size = New Size(400, 200), .Image = GreyImage(200, 100)}
        Dim chk As New CheckBox
        Dim m As New DisplayMeaserLine(chk, disp, New Point(0, 0), New Point(400, 200), 2.0, True)
        chk.Checked = True
        RaiseMouse(disp, "OnMouseDown", 10, 10)
        Dim i = disp.InteractiveGraphics.FindItem("LineStaticBackSeeTrigA", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top)
        Assert.NotEqual(-1, i)
        Assert.NotEqual(-1, disp.InteractiveGraphics.FindItem("LineStaticBackSeeTrigB", Cognex.VisionPro.Display.CogDisplayZOrderConstants.Top))
        Assert.StartsWith("长度为:0.000", disp.InteractiveGraphics(i).TipText)
        Assert.Contains("箭头坐标:(500.000 ，500.000)", disp.InteractiveGraphics(i).TipText)
    End Sub

End Class
