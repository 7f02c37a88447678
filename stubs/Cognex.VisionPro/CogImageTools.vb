' Stand-in for Cognex VisionPro (image tools, image files, fixture and point-to-point calibration): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro.ImageProcessing

    Public Enum CogAffineTransformSamplingModeConstants
        Bilinear = 0
    End Enum

    <Serializable>
    Public Class CogAffineTransformRunParams
        Public Property SamplingMode As CogAffineTransformSamplingModeConstants
    End Class

    ''' <summary>
    ''' Resamples the part of the input under Region (Nothing: the whole image) into a new grey image, Region's X side
    ''' along the output's rows. A new tool has a region already, which callers edit in place.
    ''' </summary>
    <Serializable>
    Public Class CogAffineTransformTool
        Inherits CogToolBase
        Public ReadOnly Property RunParams As New CogAffineTransformRunParams
        Public Property Region As New CogRectangleAffine

        Protected Overrides Function Execute() As ICogImage
            Dim img = Input()
            If Region Is Nothing Then Return CogImageConvert.GetIntensityImage(img, 0, 0, 0, 0)
            Return Resample(img, Region)
        End Function

        ''' <summary>Bilinear resampling; the output has one pixel per input pixel along each side.</summary>
        Friend Shared Function Resample(img As CogImageBase, region As CogRectangleAffine) As CogImage8Grey
            Dim pixFromUnit = img.Tree.GetTransform("#", region.SelectedSpaceName).Compose(region.UnitToShape())
            Dim m = pixFromUnit.Matrix(), tx = pixFromUnit.TranslationX, ty = pixFromUnit.TranslationY
            Dim ow = Math.Max(1, CInt(Math.Round(Math.Sqrt(m(0) ^ 2 + m(2) ^ 2)))), oh = Math.Max(1, CInt(Math.Round(Math.Sqrt(m(1) ^ 2 + m(3) ^ 2))))
            Dim g = img.Grey(), out(ow * oh - 1) As Byte
            Dim px = Function(x As Integer, y As Integer) As Double
                         Return If(x >= 0 AndAlso y >= 0 AndAlso x < img.W AndAlso y < img.H, g(y * img.W + x), 0)
                     End Function
            For v = 0 To oh - 1
                Dim t = (v + 0.5) / oh - 0.5
                For u = 0 To ow - 1
                    Dim s = (u + 0.5) / ow - 0.5
                    ' pixel (i, j) covers i..i+1, so its centre is at i + 0.5
                    Dim fx = m(0) * s + m(1) * t + tx - 0.5, fy = m(2) * s + m(3) * t + ty - 0.5
                    Dim x0 = CInt(Math.Floor(fx)), y0 = CInt(Math.Floor(fy)), ax = fx - x0, ay = fy - y0
                    out(v * ow + u) = CByte(Math.Round((px(x0, y0) * (1 - ax) + px(x0 + 1, y0) * ax) * (1 - ay) + (px(x0, y0 + 1) * (1 - ax) + px(x0 + 1, y0 + 1) * ax) * ay))
                Next
            Next
            Return New CogImage8Grey(ow, oh, out)
        End Function
    End Class

    <Serializable>
    Public Class CogCopyRegionRunParams
        Public Property ImageAlignmentEnabled As Boolean
        Public Property DestinationImageAlignmentX As Double
        Public Property DestinationImageAlignmentY As Double
    End Class

    ''' <summary>
    ''' Copies the input (or its part under Region) into DestinationImage, at the alignment offsets when alignment is
    ''' on (else at 0, 0); the output is that destination. Without a destination the output is a new image.
    ''' </summary>
    <Serializable>
    Public Class CogCopyRegionTool
        Inherits CogToolBase
        Public ReadOnly Property RunParams As New CogCopyRegionRunParams
        Public Property Region As CogRectangleAffine
        Public Property DestinationImage As ICogImage

        Protected Overrides Function Execute() As ICogImage
            Dim src = If(Region Is Nothing, CogImageConvert.GetIntensityImage(Input(), 0, 0, 0, 0), CogAffineTransformTool.Resample(Input(), Region))
            If DestinationImage Is Nothing Then Return src
            Dim dst = DirectCast(DestinationImage, CogImageBase), g = src.Planes(0)
            Dim ox = If(RunParams.ImageAlignmentEnabled, CInt(Math.Round(RunParams.DestinationImageAlignmentX)), 0)
            Dim oy = If(RunParams.ImageAlignmentEnabled, CInt(Math.Round(RunParams.DestinationImageAlignmentY)), 0)
            For y = Math.Max(0, -oy) To Math.Min(src.H, dst.H - oy) - 1
                For x = Math.Max(0, -ox) To Math.Min(src.W, dst.W - ox) - 1
                    For Each pl In dst.Planes
                        pl((y + oy) * dst.W + x + ox) = g(y * src.W + x)
                    Next
                Next
            Next
            Return dst
        End Function
    End Class

    ''' <summary>Bits 0-1: quarter turns clockwise (as seen on screen); bit 2: mirror left-right first.</summary>
    Public Enum CogIPOneImageFlipRotateOperationConstants
        None = 0
        Rotate90 = 1
        Rotate180 = 2
        Rotate270 = 3
        Flip = 4
        FlipAndRotate90 = 5
        FlipAndRotate180 = 6
        FlipAndRotate270 = 7
    End Enum

    ''' <summary>Flips and turns the image in pixel space.</summary>
    <Serializable>
    Public Class CogIPOneImageFlipRotate
        Public Property OperationInPixelSpace As CogIPOneImageFlipRotateOperationConstants

        Friend Function Apply(img As CogImageBase) As CogImageBase
            Dim op = CInt(OperationInPixelSpace)
            If op < 0 OrElse op > 7 Then Throw New ArgumentException("Unknown flip/rotate operation " & op & ".")
            Dim turns = op And 3, w = img.W, h = img.H
            Dim r = img.Copy()
            r.Tree = New CogCoordinateSpaceTree
            r.SelectedSpaceName = "."
            If turns Mod 2 = 1 Then r.W = h : r.H = w
            For k = 0 To img.Planes.Length - 1
                Dim s = img.Planes(k), d = r.Planes(k)
                For y = 0 To h - 1
                    For x = 0 To w - 1
                        Dim dx = If((op And 4) <> 0, w - 1 - x, x), dy = y, cw = w, ch = h
                        For i = 1 To turns
                            Dim nx = ch - 1 - dy
                            dy = dx : dx = nx
                            Dim t = cw : cw = ch : ch = t
                        Next
                        d(dy * r.W + dx) = s(y * w + x)
                    Next
                Next
            Next
            Return r
        End Function
    End Class

    <Serializable>
    Public Class CogIPOneImageOperators
        Friend ReadOnly Items As New List(Of CogIPOneImageFlipRotate)
        Public Sub Insert(op As CogIPOneImageFlipRotate, index As Integer)
            Items.Insert(index, op)
        End Sub
    End Class

    ''' <summary>Runs its operators in order on the input.</summary>
    <Serializable>
    Public Class CogIPOneImageTool
        Inherits CogToolBase
        Public ReadOnly Property Operators As New CogIPOneImageOperators

        Protected Overrides Function Execute() As ICogImage
            Dim img = Input()
            For Each op In Operators.Items
                img = op.Apply(img)
            Next
            Return img
        End Function
    End Class

End Namespace

Namespace Cognex.VisionPro.CalibFix

    <Serializable>
    Public Class CogFixtureRunParams
        Public Property UnfixturedFromFixturedTransform As New CogTransform2DLinear
    End Class

    ''' <summary>The output is the input with a new space "Fixture" (then "Fixture1"...) under the input's selected space, and selects it.</summary>
    <Serializable>
    Public Class CogFixtureTool
        Inherits CogToolBase
        Public ReadOnly Property RunParams As New CogFixtureRunParams

        Protected Overrides Function Execute() As ICogImage
            Dim img = Input(), r = img.Copy(), name = "Fixture", n = 0
            Do While r.Tree.Has(name)
                n += 1
                name = "Fixture" & n
            Loop
            r.Tree.Add(name, img.SelectedSpaceName, RunParams.UnfixturedFromFixturedTransform)
            r.SelectedSpaceName = name
            Return r
        End Function
    End Class

    ''' <summary>
    ''' Bits of the fitted motions: 1 translation, 2 rotation, 4 scaling, 8 aspect, 16 skew (the callers' raw 7 is
    ''' translation, rotation and scaling).
    ''' </summary>
    Public Enum CogNPointToNPointDOFConstants
        All = 31
    End Enum

    ''' <summary>Fits the transform from raw-calibrated to uncalibrated points by least squares over NumPoints pairs.</summary>
    <Serializable>
    Public Class CogCalibNPointToNPoint
        ' uncalibrated X, Y, raw-calibrated X, Y
        Friend ReadOnly pts As Double()() = {New Double() {}, New Double() {}, New Double() {}, New Double() {}}
        Private fitted As CogTransform2DLinear
        Public Property DOFsToCompute As CogNPointToNPointDOFConstants = CogNPointToNPointDOFConstants.All

        Public Property NumPoints As Integer
            Get
                Return pts(0).Length
            End Get
            Set(value As Integer)
                For k = 0 To 3
                    Array.Resize(pts(k), value)
                Next
            End Set
        End Property

        Public Sub SetUncalibratedPointX(index As Integer, value As Double)
            pts(0)(index) = value
        End Sub
        Public Sub SetUncalibratedPointY(index As Integer, value As Double)
            pts(1)(index) = value
        End Sub
        Public Sub SetRawCalibratedPointX(index As Integer, value As Double)
            pts(2)(index) = value
        End Sub
        Public Sub SetRawCalibratedPointY(index As Integer, value As Double)
            pts(3)(index) = value
        End Sub

        ''' <summary>
        ''' Affine fit when aspect or skew is asked for, else rotation + uniform scaling (each dropped when not asked for);
        ''' the translation always follows the centroids.
        ''' </summary>
        Public Sub Calibrate()
            Dim n = NumPoints, dofs = CInt(DOFsToCompute)
            If n < 2 Then Throw New InvalidOperationException("At least 2 point pairs are needed.")
            Dim cx = pts(2).Average(), cy = pts(3).Average(), ex = pts(0).Average(), ey = pts(1).Average()
            Dim sxx, sxy, syy, sxu, syu, sxv, syv As Double
            For i = 0 To n - 1
                Dim dx = pts(2)(i) - cx, dy = pts(3)(i) - cy, du = pts(0)(i) - ex, dv = pts(1)(i) - ey
                sxx += dx * dx : sxy += dx * dy : syy += dy * dy
                sxu += dx * du : syu += dy * du : sxv += dx * dv : syv += dy * dv
            Next
            Dim a, b, c, d As Double
            If (dofs And 24) <> 0 Then
                Dim det = sxx * syy - sxy * sxy
                If Math.Abs(det) < 0.000000000001 Then Throw New InvalidOperationException("The points lie on one line.")
                a = (sxu * syy - syu * sxy) / det : b = (syu * sxx - sxu * sxy) / det
                c = (sxv * syy - syv * sxy) / det : d = (syv * sxx - sxv * sxy) / det
            Else
                If sxx + syy = 0 Then Throw New InvalidOperationException("The points coincide.")
                a = (sxu + syv) / (sxx + syy) : c = (sxv - syu) / (sxx + syy)
                If (dofs And 2) = 0 Then a = Math.Sign(a) * Math.Sqrt(a * a + c * c) : c = 0
                If (dofs And 4) = 0 AndAlso a * a + c * c > 0 Then
                    Dim s = Math.Sqrt(a * a + c * c)
                    a /= s : c /= s
                End If
                b = -c : d = a
            End If
            fitted = CogTransform2DLinear.FromMatrix(a, b, c, d, ex - (a * cx + b * cy), ey - (c * cx + d * cy))
        End Sub

        Public Function GetComputedUncalibratedFromRawCalibratedTransform() As ICogTransform2D
            If fitted Is Nothing Then Throw New InvalidOperationException("Not calibrated.")
            Return fitted
        End Function
    End Class

    <Serializable>
    Public Class CogCalibNPointToNPointTool
        Implements ICogTool
        Public Property Calibration As New CogCalibNPointToNPoint
    End Class

End Namespace

Namespace Cognex.VisionPro.ImageFile

    Public Enum CogImageFileModeConstants
        Read = 0
        Write = 1
    End Enum

    <Serializable>
    Public Class CogImageFileOperator
        Friend Path As String, Mode As CogImageFileModeConstants
        Public Sub Open(path As String, mode As CogImageFileModeConstants)
            Me.Path = path
            Me.Mode = mode
        End Sub
    End Class

    ''' <summary>
    ''' Reads the opened file into OutputImage (8-bit palette files as grey, others as colour) or writes InputImage to
    ''' it (format from the extension); Run throws when that fails.
    ''' </summary>
    <Serializable>
    Public Class CogImageFileTool
        Inherits CogToolBase
        Implements IDisposable
        Public ReadOnly Property [Operator] As New CogImageFileOperator

        Public Shadows Sub Run()
            MyBase.Run()
            If RunStatus.Result = CogToolResultConstants.Error Then Throw New IO.IOException(RunStatus.Message)
        End Sub

        Protected Overrides Function Execute() As ICogImage
            If [Operator].Path Is Nothing Then Throw New InvalidOperationException("No file opened.")
            If [Operator].Mode = CogImageFileModeConstants.Write Then
                Input().Save([Operator].Path)
                Return Nothing
            End If
            Using b As New Bitmap([Operator].Path)
                If b.PixelFormat = System.Drawing.Imaging.PixelFormat.Format8bppIndexed Then Return New CogImage8Grey(b)
                Return New CogImage24PlanarColor(b)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
