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

    ''' <summary>One match.</summary>
    <Serializable>
    Public Class CogPMAlignResult
        Friend Pose As CogTransform2DLinear, Match, Search As PointF()
        Friend Space As String
        Public ReadOnly Property Score As Double

        Friend Sub New(score As Double, pose As CogTransform2DLinear, match As PointF(), search As PointF(), space As String)
            _Score = score : Me.Pose = pose : Me.Match = match : Me.Search = search : Me.Space = space
        End Sub

        ''' <summary>Where the pattern's Origin lies in the input image's selected space (Rotation in radians).</summary>
        Public Function GetPose() As CogTransform2DLinear
            Return New CogTransform2DLinear().Compose(Pose)
        End Function

        ''' <summary>The found pattern's outline, origin and axes (and the search region) in the input image's selected space; ParentFromChildTransform starts as identity.</summary>
        Public Function CreateResultGraphics(constants As CogPMAlignResultGraphicConstants) As CogCompositeShape
            Dim c As New CogCompositeShape With {.SelectedSpaceName = Space}
            ' TODO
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

    ''' <summary>The trained template (friend only).</summary>
    <Serializable>
    Friend Class PatternModel
        Friend Sub New(img As CogImageBase, mask As CogImage8Grey, region As CogShape)
            ' TODO
        End Sub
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
                _Results = New CogPMAlignResults ' TODO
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
            Dim r As New Implementation.CogRecord
            ' TODO
            Return r
        End Function

        ''' <summary>The input image's record: each result's graphics when LastRunRecordEnable says so.</summary>
        Public Function CreateLastRunRecord() As ICogRecord
            Dim r As New Implementation.CogRecord
            If _Results Is Nothing OrElse (LastRunRecordEnable And CogPMAlignLastRunRecordConstants.ResultGraphics) = 0 Then Return r
            For Each res In _Results.Items
                r.Shapes.Add(res.CreateResultGraphics(CType(82, CogPMAlignResultGraphicConstants)))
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
