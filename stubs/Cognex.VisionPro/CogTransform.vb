' Stand-in for Cognex VisionPro (transforms): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro

    ''' <summary>Maps a point from one coordinate space into another.</summary>
    Public Interface ICogTransform2D
        Sub MapPoint(x As Double, y As Double, ByRef mappedX As Double, ByRef mappedY As Double)
    End Interface

    ''' <summary>Tells what changed: one bit per changed part, compared whole by the callers.</summary>
    Public Class CogChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property StateFlags As Long
        Public Sub New(flags As Long)
            StateFlags = flags
        End Sub
    End Class

    ''' <summary>
    ''' x' = TranslationX + ScalingX*cos(R)*x - ScalingY*sin(R+Skew)*y, y' = TranslationY + ScalingX*sin(R)*x + ScalingY*cos(R+Skew)*y:
    ''' the X axis turns by Rotation, the Y axis by Rotation+Skew (radians).
    ''' </summary>
    <Serializable>
    Public Class CogTransform2DLinear
        Implements ICogTransform2D

        ' TranslationX, TranslationY, Rotation, Skew, ScalingX, ScalingY
        Private p As Double() = {0, 0, 0, 0, 1, 1}

        <NonSerialized> Public Event Changed(sender As Object, e As CogChangedEventArgs)

        Private Sub SetP(i As Integer, v As Double)
            If p(i) = v Then Return
            p(i) = v
            RaiseEvent Changed(Me, New CogChangedEventArgs(1L << i))
        End Sub

        Public Property TranslationX As Double
            Get
                Return p(0)
            End Get
            Set(value As Double)
                SetP(0, value)
            End Set
        End Property
        Public Property TranslationY As Double
            Get
                Return p(1)
            End Get
            Set(value As Double)
                SetP(1, value)
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return p(2)
            End Get
            Set(value As Double)
                SetP(2, value)
            End Set
        End Property
        Public Property Skew As Double
            Get
                Return p(3)
            End Get
            Set(value As Double)
                SetP(3, value)
            End Set
        End Property
        Public Property ScalingX As Double
            Get
                Return p(4)
            End Get
            Set(value As Double)
                SetP(4, value)
            End Set
        End Property
        Public Property ScalingY As Double
            Get
                Return p(5)
            End Get
            Set(value As Double)
                SetP(5, value)
            End Set
        End Property
        ''' <summary>Sets both scalings; reads their geometric mean.</summary>
        Public Property Scaling As Double
            Get
                Return Math.Sqrt(Math.Abs(p(4) * p(5)))
            End Get
            Set(value As Double)
                ScalingX = value
                ScalingY = value
            End Set
        End Property

        Public Sub MapPoint(x As Double, y As Double, ByRef mappedX As Double, ByRef mappedY As Double) Implements ICogTransform2D.MapPoint
            Dim m = Matrix()
            Dim nx = m(0) * x + m(1) * y + p(0)
            mappedY = m(2) * x + m(3) * y + p(1)
            mappedX = nx
        End Sub

        ''' <summary>Linear part {a, b, c, d}: x' = a x + b y, y' = c x + d y.</summary>
        Friend Function Matrix() As Double()
            Return {p(4) * Math.Cos(p(2)), -p(5) * Math.Sin(p(2) + p(3)), p(4) * Math.Sin(p(2)), p(5) * Math.Cos(p(2) + p(3))}
        End Function

        ''' <summary>The same mapping as a GDI+ matrix (for drawing).</summary>
        Friend Function GdiMatrix() As Drawing2D.Matrix
            Dim m = Matrix()
            Return New Drawing2D.Matrix(CSng(m(0)), CSng(m(2)), CSng(m(1)), CSng(m(3)), CSng(p(0)), CSng(p(1)))
        End Function

        Friend Shared Function FromMatrix(a As Double, b As Double, c As Double, d As Double, tx As Double, ty As Double) As CogTransform2DLinear
            Dim r = Math.Atan2(c, a)
            Return New CogTransform2DLinear With {.p = {tx, ty, r, Math.IEEERemainder(Math.Atan2(-b, d) - r, 2 * Math.PI), Math.Sqrt(a * a + c * c), Math.Sqrt(b * b + d * d)}}
        End Function

        ''' <summary>Me applied after inner.</summary>
        Friend Function Compose(inner As CogTransform2DLinear) As CogTransform2DLinear
            Dim m = Matrix(), n = inner.Matrix()
            Dim x, y As Double
            MapPoint(inner.p(0), inner.p(1), x, y)
            Return FromMatrix(m(0) * n(0) + m(1) * n(2), m(0) * n(1) + m(1) * n(3), m(2) * n(0) + m(3) * n(2), m(2) * n(1) + m(3) * n(3), x, y)
        End Function

        Friend Function Inverse() As CogTransform2DLinear
            Dim m = Matrix()
            Dim det = m(0) * m(3) - m(1) * m(2)
            Dim a = m(3) / det, b = -m(1) / det, c = -m(2) / det, d = m(0) / det
            Return FromMatrix(a, b, c, d, -(a * p(0) + b * p(1)), -(c * p(0) + d * p(1)))
        End Function
    End Class

    ''' <summary>Angle helpers.</summary>
    Public NotInheritable Class CogMisc
        Public Shared Function DegToRad(deg As Double) As Double
            Return deg * Math.PI / 180
        End Function
        Public Shared Function RadToDeg(rad As Double) As Double
            Return rad * 180 / Math.PI
        End Function
    End Class

End Namespace
