Imports CalneRen

Public Class BuildJobsTests

    <Fact>
    Public Sub GetMinPic_GivesThumbnailOfAskedSize()
        Using bmp As New Bitmap(200, 100)
            ' Scale 0.25 of the 200 x 100 bitmap gives 50 x 25; the overload with two numbers
            ' takes the width and height themselves, here 80 and 40.
            Dim pic = GetLittlePic.GetMinPic(bmp, 0.25)
            Assert.Equal(New Size(50, 25), pic.Size)
            pic = GetLittlePic.GetMinPic(bmp, 80.0, 40.0)
            Assert.Equal(New Size(80, 40), pic.Size)
        End Using
    End Sub

    <Fact>
    Public Sub GetMinPic_OutOfRangeWarnsAndGivesHalf()
        Using bmp As New Bitmap(200, 100)
            Dim pic As Image = Nothing
            ' A scale of 1.5 is outside the accepted range, so the test expects exactly one
            ' message and the half-size 100 x 50 picture.
            Answering(Sub() pic = GetLittlePic.GetMinPic(bmp, 1.5))
            Assert.Equal(New Size(100, 50), pic.Size)
            Assert.Single(Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ProduceAddHelper_OkAcceptsRangeAndRefusesOutside()
        Using f As New FormProduceAddHelper_Dir
            f.Show()
            f.tbCopyBaseNumber.Maximum = 1000
            f.tbCopyBaseNumber.Text = "301"
            f.tbCopyXYCounts.Text = "2"
            ' Even with Maximum at 1000, base 301 is refused: RetResult stays None and a message
            ' names the range 1-300, while 300 is then taken.
            Answering(Sub() f.btOK.PerformClick())
            Assert.Equal(DialogResult.None, f.RetResult)
            Assert.Contains(Messages, Function(m) m.Contains("1-300"))
            f.Show()
            f.tbCopyBaseNumber.Text = "300"
            f.btOK.PerformClick()
            Assert.Equal(DialogResult.Yes, f.RetResult)
            Assert.Equal(300, f.BaseNumber)
            Assert.Equal(2, f.CopyCounts)
        End Using
    End Sub

End Class
