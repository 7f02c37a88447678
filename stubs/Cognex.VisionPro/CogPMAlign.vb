' Stand-in for Cognex VisionPro (pattern matching, PMAlign): Cognex VisionPro can't be had here. Written only from how src/ calls it.
' Matching: normalised grey-value correlation of the trained pixels, coarse to fine over an image pyramid, at the angles of
' RunParams.ZoneAngle (none when Low = High: Rotation is then that angle, 0 by default). Scale is not searched.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Cognex.VisionPro.PMAlign

    ''' <summary>What CurrentRecord shows on the train image (other bits are accepted and ignored).</summary>
    <Flags>
    Public Enum CogPMAlignCurrentRecordConstants
        None = 0
        TrainRegion = 2
        PatternOrigin = 4
    End Enum

    ''' <summary>What LastRunRecord shows on the input image (other bits are accepted and ignored).</summary>
    <Flags>
    Public Enum CogPMAlignLastRunRecordConstants
        None = 0
        ResultGraphics = 2
    End Enum

    ''' <summary>Parts of a result's graphics.</summary>
    <Flags>
    Public Enum CogPMAlignResultGraphicConstants
        None = 0
        Origin = 2
        CoordinateAxes = 16
        SearchRegion = 32
        MatchRegion = 64
    End Enum

    ''' <summary>Kept as set; the stand-in has one algorithm.</summary>
    Public Enum CogPMAlignRunAlgorithmConstants
        [Default] = 0
    End Enum
    Public Enum CogPMAlignRunModeConstants
        [Default] = 0
    End Enum
    Public Enum CogPMAlignTrainAlgorithmConstants
        [Default] = 0
    End Enum
    Public Enum CogPMAlignTrainModeConstants
        [Default] = 0
    End Enum

    ''' <summary>A range Low..High.</summary>
    <Serializable>
    Public Class CogPMAlignZone
        Public Property Low As Double
        Public Property High As Double
    End Class

    ''' <summary>
    ''' Search parameters. Honoured: AcceptThreshold (0..1), ApproximateNumberToFind (at most that many results),
    ''' ZoneAngle (radians; Low = High searches that one angle). Kept only: RunAlgorithm, RunMode, TimeoutEnabled,
    ''' Timeout (ms), ZoneScale.
    ''' </summary>
    <Serializable>
    Public Class CogPMAlignRunParams
        Public Property RunAlgorithm As CogPMAlignRunAlgorithmConstants
        Public Property RunMode As CogPMAlignRunModeConstants
        Public Property TimeoutEnabled As Boolean
        Public Property Timeout As Double = 3000
        Public Property AcceptThreshold As Double = 0.5
        Public Property ApproximateNumberToFind As Integer = 1
        Public ReadOnly Property ZoneAngle As New CogPMAlignZone
        Public ReadOnly Property ZoneScale As New CogPMAlignZone With {.Low = 1, .High = 1}
    End Class

    ''' <summary>
    ''' The pattern to find. Train() copies the pixels of TrainImage inside TrainRegion (Nothing = the whole image; a
    ''' CogRectangleAffine or CogCircle in its SelectedSpaceName of TrainImage) whose TrainImageMask pixel is not 0
    ''' (the mask is a grey image of TrainImage's size: 0 = don't care, any other value = care; Nothing = all care).
    ''' Trained is True after a Train() that succeeded; setting TrainImage, TrainImageMask or TrainRegion clears it
    ''' (editing the region shape afterwards does not: train again to take the edit). Origin (in TrainImage's selected
    ''' space) may move at any time without retraining: results report where it lands.
    ''' </summary>
    <Serializable>
    Public Class CogPMAlignPattern
        Private img As ICogImage, mask As CogImage8Grey, region As CogShape
        Private ReadOnly org As New CogTransform2DLinear
        Friend Model As PatternModel

        <NonSerialized> Public Event Changed(sender As Object, e As CogChangedEventArgs)

        Public Sub New()
            Wire()
        End Sub

        <OnDeserialized> Private Sub Wire(Optional c As StreamingContext = Nothing)
            AddHandler org.Changed, Sub(s, e) Touch(False)
        End Sub

        Public Property TrainAlgorithm As CogPMAlignTrainAlgorithmConstants
        Public Property TrainMode As CogPMAlignTrainModeConstants
        Public Property HasChanged As Boolean

        Public ReadOnly Property Trained As Boolean
            Get
                Return Model IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Origin As CogTransform2DLinear
            Get
                Return org
            End Get
        End Property

        Public Property TrainImage As ICogImage
            Get
                Return img
            End Get
            Set(value As ICogImage)
                img = value
                Touch(True)
            End Set
        End Property
        Public Property TrainImageMask As CogImage8Grey
            Get
                Return mask
            End Get
            Set(value As CogImage8Grey)
                mask = value
                Touch(True)
            End Set
        End Property
        Public Property TrainRegion As CogShape
            Get
                Return region
            End Get
            Set(value As CogShape)
                region = value
                Touch(True)
            End Set
        End Property

        Private Sub Touch(untrain As Boolean)
            If untrain Then Model = Nothing
            HasChanged = True
            RaiseEvent Changed(Me, New CogChangedEventArgs(1))
        End Sub

        ''' <summary>Keeps the template; throws without a train image or when the region holds no contrast.</summary>
        Public Sub Train()
            If img Is Nothing Then Throw New InvalidOperationException("No train image.")
            Model = Nothing
            Model = New PatternModel(DirectCast(img, CogImageBase), mask, region)
            Touch(False)
        End Sub
    End Class

    ''' <summary>A closed outline given by its points (found pattern, search region).</summary>
    <Serializable>
    Friend Class CogPMAlignOutline
        Inherits CogShape
        Private pts As PointF()
        Friend Sub New(pts As PointF())
            Me.pts = pts
        End Sub
        Friend Overrides Function Outline() As PointF()
            Return pts
        End Function
        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            pts = pts.Select(Function(p) New PointF(CSng(p.X + dx), CSng(p.Y + dy))).ToArray()
            Raise(SfGeometry)
        End Sub
    End Class

    ''' <summary>One match.</summary>
    <Serializable>
    Public Class CogPMAlignResult
        Private ReadOnly pose As CogTransform2DLinear, match, search As PointF(), space As String, axis As Double
        Public ReadOnly Property Score As Double

        Friend Sub New(score As Double, pose As CogTransform2DLinear, match As PointF(), search As PointF(), space As String, axis As Double)
            _Score = score : Me.pose = pose : Me.match = match : Me.search = search : Me.space = space : Me.axis = axis
        End Sub

        ''' <summary>Where the pattern's Origin lies in the input image's selected space (Rotation in radians).</summary>
        Public Function GetPose() As CogTransform2DLinear
            Return New CogTransform2DLinear().Compose(pose)
        End Function

        ''' <summary>The found pattern's outline, origin and axes (and the search region) in the input image's selected space; ParentFromChildTransform starts as identity.</summary>
        Public Function CreateResultGraphics(constants As CogPMAlignResultGraphicConstants) As CogCompositeShape
            Dim c As New CogCompositeShape With {.SelectedSpaceName = space}, ax = PatternModel.Axes(pose, axis, space)
            If (constants And CogPMAlignResultGraphicConstants.MatchRegion) <> 0 Then c.Shapes.Add(New CogPMAlignOutline(match))
            If (constants And CogPMAlignResultGraphicConstants.SearchRegion) <> 0 AndAlso search IsNot Nothing Then c.Shapes.Add(New CogPMAlignOutline(search) With {.Color = CogColorConstants.Blue})
            If (constants And CogPMAlignResultGraphicConstants.CoordinateAxes) <> 0 Then c.Shapes.AddRange(ax.Skip(1))
            If (constants And CogPMAlignResultGraphicConstants.Origin) <> 0 Then c.Shapes.Add(ax(0))
            Return c
        End Function
    End Class

    ''' <summary>The results of a run, best score first.</summary>
    <Serializable>
    Public Class CogPMAlignResults
        Friend ReadOnly Items As New List(Of CogPMAlignResult)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As CogPMAlignResult
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The trained template: per pyramid level (level l averages 2^l x 2^l pixels) the trained pixels' offsets from the
    ''' pattern centre C and their grey values, normalised to mean 0 and sum of squares 1.
    ''' </summary>
    <Serializable>
    Friend Class PatternModel
        Friend Cx, Cy, HalfMin, Size As Double
        Friend Outline As PointF() ' the train region in train-image pixels
        Private ReadOnly dx, dy, v As New List(Of Single())

        Friend Sub New(img As CogImageBase, mask As CogImage8Grey, region As CogShape)
            Dim w = img.W, h = img.H
            If mask IsNot Nothing AndAlso (mask.W <> w OrElse mask.H <> h) Then Throw New ArgumentException("TrainImageMask must have the size of TrainImage.")
            Outline = If(region Is Nothing, {New PointF(0, 0), New PointF(w, 0), New PointF(w, h), New PointF(0, h)}, CogShape.MapAll(img.Tree.GetTransform("#", region.SelectedSpaceName), region.Outline()))
            Dim g = img.Grey().Select(Function(b) CSng(b)).ToArray(), care(w * h - 1) As Single
            Dim x0 = w, y0 = h, x1 = -1, y1 = -1
            For y = 0 To h - 1
                For x = 0 To w - 1
                    If (mask Is Nothing OrElse mask.Planes(0)(y * w + x) <> 0) AndAlso InPoly(Outline, x + 0.5, y + 0.5) Then
                        care(y * w + x) = 1
                        x0 = Math.Min(x0, x) : x1 = Math.Max(x1, x) : y0 = Math.Min(y0, y) : y1 = Math.Max(y1, y)
                    End If
                Next
            Next
            If x1 < 0 Then Throw New InvalidOperationException("The train region holds no pixel to train.")
            Cx = (x0 + x1 + 1) / 2 : Cy = (y0 + y1 + 1) / 2
            HalfMin = Math.Min(x1 - x0 + 1, y1 - y0 + 1) / 2 : Size = Math.Max(x1 - x0 + 1, y1 - y0 + 1)
            Dim l = 0
            Do
                Dim f = 1 << l, px, py, pv As New List(Of Single)
                For y = 0 To h - 1
                    For x = 0 To w - 1
                        If care(y * w + x) >= 0.5 Then px.Add(CSng(x + 0.5 - Cx / f)) : py.Add(CSng(y + 0.5 - Cy / f)) : pv.Add(g(y * w + x))
                    Next
                Next
                Dim m = pv.Average(), n = Math.Sqrt(pv.Sum(Function(q) (q - m) ^ 2))
                If n < 0.001 OrElse pv.Count < 4 Then
                    If l = 0 Then Throw New InvalidOperationException("The train region has no contrast.")
                    Exit Do
                End If
                dx.Add(px.ToArray()) : dy.Add(py.ToArray()) : v.Add(pv.Select(Function(q) CSng((q - m) / n)).ToArray())
                If HalfMin * 2 / f < 16 OrElse l = 5 Then Exit Do
                g = Down(g, w, h) : care = Down(care, w, h) : w \= 2 : h \= 2 : l += 1
            Loop
        End Sub

        ''' <summary>The origin marker and the X and Y axes (len long) of the frame t, in space.</summary>
        Friend Shared Function Axes(t As CogTransform2DLinear, len As Double, space As String) As CogShape()
            Dim x0, y0, x1, y1, x2, y2 As Double
            t.MapPoint(0, 0, x0, y0) : t.MapPoint(len, 0, x1, y1) : t.MapPoint(0, len, x2, y2)
            Return {New CogPointMarker With {.X = x0, .Y = y0, .SelectedSpaceName = space},
                New CogLineSegment With {.StartX = x0, .StartY = y0, .EndX = x1, .EndY = y1, .EndPointAdornment = CogLineSegmentAdornmentConstants.PointArrow, .SelectedSpaceName = space},
                New CogLineSegment With {.StartX = x0, .StartY = y0, .EndX = x2, .EndY = y2, .EndPointAdornment = CogLineSegmentAdornmentConstants.PointArrow, .SelectedSpaceName = space}}
        End Function

        ''' <summary>Even-odd test of a point against a closed outline.</summary>
        Friend Shared Function InPoly(pts As PointF(), x As Double, y As Double) As Boolean
            Dim inside = False
            For i = 0 To pts.Length - 1
                Dim a = pts(i), b = pts((i + 1) Mod pts.Length)
                If (a.Y > y) <> (b.Y > y) AndAlso x < a.X + (y - a.Y) * (b.X - a.X) / (b.Y - a.Y) Then inside = Not inside
            Next
            Return inside
        End Function

        ''' <summary>Halves an image by averaging 2 x 2 pixels.</summary>
        Private Shared Function Down(a As Single(), w As Integer, h As Integer) As Single()
            Dim w2 = w \ 2, h2 = h \ 2, r(Math.Max(w2 * h2 - 1, 0)) As Single
            For y = 0 To h2 - 1
                For x = 0 To w2 - 1
                    Dim o = 2 * y * w + 2 * x
                    r(y * w2 + x) = (a(o) + a(o + 1) + a(o + w) + a(o + w + 1)) / 4
                Next
            Next
            Return r
        End Function

        ''' <summary>Correlation of the level-l template with its centre at (x, y), turned by a (bilinear samples); -1 when it leaves the image.</summary>
        Private Function Score(l As Integer, im As Single(), w As Integer, h As Integer, x As Double, y As Double, a As Double) As Double
            Dim c = Math.Cos(a), s = Math.Sin(a), ex = dx(l), ey = dy(l), ev = v(l), n = ev.Length
            Dim si, sii, siv As Double
            For k = 0 To n - 1
                Dim px = x + c * ex(k) - s * ey(k) - 0.5, py = y + s * ex(k) + c * ey(k) - 0.5
                If px < 0 OrElse py < 0 OrElse px > w - 1 OrElse py > h - 1 Then Return -1
                Dim ix = Math.Min(CInt(Math.Floor(px)), w - 2), iy = Math.Min(CInt(Math.Floor(py)), h - 2), fx = px - ix, fy = py - iy, o = iy * w + ix
                Dim q = (im(o) * (1 - fx) + im(o + 1) * fx) * (1 - fy) + (im(o + w) * (1 - fx) + im(o + w + 1) * fx) * fy
                si += q : sii += q * q : siv += q * ev(k)
            Next
            Dim d = sii - si * si / n
            Return If(d < 0.000001, 0, siv / Math.Sqrt(d))
        End Function

        ''' <summary>Moves (x, y, a) to the best neighbour (steps sp, sa) until none is better; returns the score.</summary>
        Private Function Climb(l As Integer, im As Single(), w As Integer, h As Integer, ByRef x As Double, ByRef y As Double, ByRef a As Double, sp As Double, sa As Double, lo As Double, hi As Double) As Double
            Dim best = Score(l, im, w, h, x, y, a)
            For it = 1 To 10
                Dim bx = x, by = y, ba = a
                For ka = If(sa > 0, -1, 0) To If(sa > 0, 1, 0)
                    Dim na = a + ka * sa
                    If na < lo - 0.000001 OrElse na > hi + 0.000001 Then Continue For
                    For kx = -1 To 1
                        For ky = -1 To 1
                            Dim sc = Score(l, im, w, h, x + kx * sp, y + ky * sp, na)
                            If sc > best Then best = sc : bx = x + kx * sp : by = y + ky * sp : ba = na
                        Next
                    Next
                Next
                If bx = x AndAlso by = y AndAlso ba = a Then Exit For
                x = bx : y = by : a = ba
            Next
            Return best
        End Function

        ''' <summary>
        ''' Matches as {score, x, y, angle}: the pattern centre C lands at (x, y) of the input's pixels, turned by angle.
        ''' Exhaustive at the coarsest level (best angle per place, local maxima), then climbed level by level.
        ''' </summary>
        Friend Function Find(input As CogImageBase, region As PointF(), p As CogPMAlignRunParams) As List(Of Double())
            Dim top = dx.Count - 1, lo = Math.Min(p.ZoneAngle.Low, p.ZoneAngle.High), hi = Math.Max(p.ZoneAngle.Low, p.ZoneAngle.High)
            Dim ims As New List(Of Single()) From {input.Grey().Select(Function(b) CSng(b)).ToArray()}, ws As New List(Of Integer) From {input.W}, hs As New List(Of Integer) From {input.H}
            For l = 1 To top
                ims.Add(Down(ims(l - 1), ws(l - 1), hs(l - 1))) : ws.Add(ws(l - 1) \ 2) : hs.Add(hs(l - 1) \ 2)
            Next
            Dim found As New List(Of Double())
            Dim f = 1 << top, w = ws(top), h = hs(top), im = ims(top), ox = Cx / f, oy = Cy / f
            If w < 2 OrElse h < 2 Then Return found
            Dim angStep = Function(l As Integer) If(hi - lo < 0.000001, 0, 1 / Math.Max(1, dx(l).Select(Function(q, k) Math.Sqrt(q * q + dy(l)(k) ^ 2)).Max()))
            Dim sa = angStep(top), na = If(sa = 0, 1, CInt(Math.Ceiling((hi - lo) / sa)) + 1)
            Dim i0 = CInt(Math.Ceiling(-ox)), j0 = CInt(Math.Ceiling(-oy)), ni = CInt(Math.Floor(w - ox)) - i0 + 1, nj = CInt(Math.Floor(h - oy)) - j0 + 1
            If ni < 1 OrElse nj < 1 Then Return found
            Dim best(ni * nj - 1) As Double, ang(ni * nj - 1) As Double
            For k = 0 To best.Length - 1
                best(k) = If(region Is Nothing OrElse InPoly(region, (ox + i0 + k Mod ni) * f, (oy + j0 + k \ ni) * f), -2, -3)
            Next
            For ia = 0 To na - 1
                Dim a = If(na = 1, lo, lo + (hi - lo) * ia / (na - 1))
                For k = 0 To best.Length - 1
                    If best(k) = -3 Then Continue For
                    Dim sc = Score(top, im, w, h, ox + i0 + k Mod ni, oy + j0 + k \ ni, a)
                    If sc > best(k) Then best(k) = sc : ang(k) = a
                Next
            Next
            ' local maxima of the coarse map, best first, a few per wanted result
            Dim isPeak = Function(k As Integer)
                             Dim i = k Mod ni, j = k \ ni
                             If best(k) <= 0 Then Return False
                             For dj = -1 To 1
                                 For di = -1 To 1
                                     If i + di >= 0 AndAlso i + di < ni AndAlso j + dj >= 0 AndAlso j + dj < nj AndAlso best((j + dj) * ni + i + di) > best(k) Then Return False
                                 Next
                             Next
                             Return True
                         End Function
            For Each k In Enumerable.Range(0, best.Length).Where(isPeak).OrderByDescending(Function(q) best(q)).Take(3 * Math.Max(1, p.ApproximateNumberToFind) + 5).ToList()
                Dim x = ox + i0 + k Mod ni, y = oy + j0 + k \ ni, a = ang(k), sc = best(k)
                For l = top - 1 To 0 Step -1
                    x *= 2 : y *= 2
                    sc = Climb(l, ims(l), ws(l), hs(l), x, y, a, 1, angStep(l), lo, hi)
                Next
                For Each d In {0.5, 0.25, 0.125}
                    sc = Climb(0, ims(0), ws(0), hs(0), x, y, a, d, angStep(0) * d, lo, hi)
                Next
                If sc >= p.AcceptThreshold AndAlso (region Is Nothing OrElse InPoly(region, x, y)) Then found.Add({Math.Min(sc, 1), x, y, a})
            Next
            Dim kept As New List(Of Double()) ' best first, without repeats of one place
            For Each r In found.OrderByDescending(Function(q) q(0))
                If kept.Count < Math.Max(1, p.ApproximateNumberToFind) AndAlso Not kept.Any(Function(q) (q(1) - r(1)) ^ 2 + (q(2) - r(2)) ^ 2 < HalfMin ^ 2) Then kept.Add(r)
            Next
            Return kept
        End Function
    End Class

    ''' <summary>
    ''' Finds Pattern in InputImage. A match counts when the centre of the trained pattern lies in SearchRegion
    ''' (Nothing = anywhere; the region is in its SelectedSpaceName of InputImage) and the whole pattern lies in the
    ''' image. Run() without a trained pattern or an input image leaves Results Nothing and RunStatus Error.
    ''' </summary>
    <Serializable>
    Public Class CogPMAlignTool
        Implements ICogTool, IDisposable

        Private input As ICogImage, pat As CogPMAlignPattern
        Public Property SearchRegion As CogShape
        Public ReadOnly Property RunParams As New CogPMAlignRunParams
        Public ReadOnly Property Results As CogPMAlignResults
        Public ReadOnly Property RunStatus As New CogRunStatus
        Public Property CurrentRecordEnable As CogPMAlignCurrentRecordConstants = CType(327791, CogPMAlignCurrentRecordConstants)
        Public Property LastRunRecordEnable As CogPMAlignLastRunRecordConstants = CType(130, CogPMAlignLastRunRecordConstants)

        <NonSerialized> Public Event Changed(sender As Object, e As CogChangedEventArgs)
        <NonSerialized> Public Event Ran(sender As Object, e As EventArgs)

        Public Sub New()
            Pattern = New CogPMAlignPattern
        End Sub

        ''' <summary>An independent copy: its own pattern (trained as the other's), parameters and search region; the same input image.</summary>
        Public Sub New(other As CogPMAlignTool)
            Dim c = Clone(New Object() {other.pat, other.SearchRegion, other.RunParams})
            pat = c(0) : input = other.input : SearchRegion = c(1) : _RunParams = c(2) : _Results = other.Results
            CurrentRecordEnable = other.CurrentRecordEnable : LastRunRecordEnable = other.LastRunRecordEnable
            Wire()
        End Sub

        Private Shared Function Clone(Of T)(o As T) As T
            Using ms As New IO.MemoryStream
                Dim f As New BinaryFormatter
                f.Serialize(ms, o)
                ms.Position = 0
                Return DirectCast(f.Deserialize(ms), T)
            End Using
        End Function

        <OnDeserialized> Private Sub Wire(Optional c As StreamingContext = Nothing)
            AddHandler pat.Changed, AddressOf PatternChanged
        End Sub

        Private Sub PatternChanged(sender As Object, e As CogChangedEventArgs)
            RaiseEvent Changed(Me, e)
        End Sub

        ''' <summary>Setting it marks the image HasChanged and raises Changed.</summary>
        Public Property InputImage As ICogImage
            Get
                Return input
            End Get
            Set(value As ICogImage)
                input = value
                If value IsNot Nothing Then value.HasChanged = True
                RaiseEvent Changed(Me, New CogChangedEventArgs(1))
            End Set
        End Property

        Public Property Pattern As CogPMAlignPattern
            Get
                Return pat
            End Get
            Set(value As CogPMAlignPattern)
                If pat IsNot Nothing Then RemoveHandler pat.Changed, AddressOf PatternChanged
                pat = value
                pat.HasChanged = True
                Wire()
                RaiseEvent Changed(Me, New CogChangedEventArgs(2))
            End Set
        End Property

        Public Sub Run()
            _Results = Nothing
            Try
                If input Is Nothing Then Throw New InvalidOperationException("No input image.")
                If Not pat.Trained Then Throw New InvalidOperationException("The pattern is not trained.")
                Dim img = DirectCast(input, CogImageBase), m = pat.Model, sel = input.SelectedSpaceName
                Dim region = If(SearchRegion Is Nothing, Nothing, CogShape.MapAll(img.Tree.GetTransform("#", SearchRegion.SelectedSpaceName), SearchRegion.Outline()))
                Dim search = If(SearchRegion Is Nothing, Nothing, CogShape.MapAll(img.Tree.GetTransform(sel, SearchRegion.SelectedSpaceName), SearchRegion.Outline()))
                Dim originInTrain = DirectCast(pat.TrainImage.GetTransform("#", pat.TrainImage.SelectedSpaceName), CogTransform2DLinear).Compose(pat.Origin)
                Dim res As New CogPMAlignResults
                For Each r In m.Find(img, region, RunParams)
                    Dim c = Math.Cos(r(3)), s = Math.Sin(r(3)) ' train pixels -> input pixels, then -> input's selected space
                    Dim match = img.Tree.GetTransform(sel, "#").Compose(CogTransform2DLinear.FromMatrix(c, -s, s, c, r(1) - c * m.Cx + s * m.Cy, r(2) - s * m.Cx - c * m.Cy))
                    res.Items.Add(New CogPMAlignResult(r(0), match.Compose(originInTrain), CogShape.MapAll(match, m.Outline), search, sel, m.Size / 4))
                Next
                _Results = res
                RunStatus.Result = CogToolResultConstants.Accept
                RunStatus.Message = ""
            Catch ex As Exception
                RunStatus.Result = CogToolResultConstants.Error
                RunStatus.Message = ex.Message
            End Try
            RaiseEvent Ran(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The train image's record: TrainRegion and the pattern origin's axes, as CurrentRecordEnable says.</summary>
        Public Function CreateCurrentRecord() As ICogRecord
            Dim r As New Implementation.CogRecord, ti = pat.TrainImage
            If ti Is Nothing Then Return r
            If (CurrentRecordEnable And CogPMAlignCurrentRecordConstants.TrainRegion) <> 0 AndAlso pat.TrainRegion IsNot Nothing Then r.Shapes.Add(pat.TrainRegion)
            If (CurrentRecordEnable And CogPMAlignCurrentRecordConstants.PatternOrigin) <> 0 Then r.Shapes.AddRange(PatternModel.Axes(pat.Origin, If(pat.Trained, pat.Model.Size, Math.Min(ti.Width, ti.Height)) / 4, ti.SelectedSpaceName))
            Return r
        End Function

        ''' <summary>The input image's record: each result's graphics when LastRunRecordEnable says so.</summary>
        Public Function CreateLastRunRecord() As ICogRecord
            Dim r As New Implementation.CogRecord
            If _Results Is Nothing OrElse (LastRunRecordEnable And CogPMAlignLastRunRecordConstants.ResultGraphics) = 0 Then Return r
            For Each res In _Results.Items
                r.Shapes.Add(res.CreateResultGraphics(CogPMAlignResultGraphicConstants.MatchRegion Or CogPMAlignResultGraphicConstants.CoordinateAxes Or CogPMAlignResultGraphicConstants.Origin))
            Next
            Return r
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Results = Nothing
            input = Nothing
        End Sub
    End Class

End Namespace

Namespace Cognex.VisionPro.Implementation

    ''' <summary>A record: the shapes a display draws over its image (New gives an empty one).</summary>
    Public Class CogRecord
        Implements ICogRecord, ICogRecordGraphics
        Friend ReadOnly Shapes As New List(Of CogShape)
        Friend Function Graphics() As IEnumerable(Of CogShape) Implements ICogRecordGraphics.Graphics
            Return Shapes
        End Function
    End Class

End Namespace
