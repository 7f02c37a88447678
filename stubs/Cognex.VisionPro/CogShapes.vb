' Stand-in for Cognex VisionPro (graphic shapes): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Imports System.Drawing.Drawing2D

Namespace Cognex.VisionPro

    ''' <summary>Colours, kept as RGB values.</summary>
    Public Enum CogColorConstants
        Red = &HFF0000
        Green = &HFF00
        Blue = &HFF
        Cyan = &HFFFF
    End Enum

    Public Enum CogCircleDOFConstants
        None = 0
        Position = 1
        All = 3 ' position and radius
    End Enum

    <Flags>
    Public Enum CogRectangleAffineDOFConstants
        None = 0
        Position = 1
        Rotation = 2
        Size = 4
        Skew = 8
        All = 15
    End Enum

    Public Enum CogRectangleDOFConstants
        All = 3 ' position and size
    End Enum

    Public Enum CogEllipseDOFConstants
        All = 3 ' position and radii
    End Enum

    Public Enum CogLineSegmentDOFConstants
        All = 3 ' both ends
    End Enum

    Public Enum CogCompositeShapeDOFConstants
        None = 0
        All = 1
    End Enum

    ''' <summary>End marks of a line segment (0: none).</summary>
    Public Enum CogLineSegmentAdornmentConstants
        PointArrow = 1
        PointFilledPool = 2
        NegativeArrow = 3
    End Enum

    Public Enum CogGraphicLineStyleConstants
        Solid = 0
    End Enum

    Public Enum CogGraphicLabelAlignmentConstants
        TopLeft = 0
        BaselineCenter = 1
    End Enum

    Public Class CogDraggingEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' What every shape shown on a display (and every tool region) has: style, state and events. Changed carries
    ''' StateFlags: 2 visibility, 128 selection, 64 size, 8 colour, and per shape the values its movers raise.
    ''' Geometry is in the space SelectedSpaceName of the image shown (or "*", the display pixels).
    ''' </summary>
    <Serializable>
    Public MustInherit Class CogShape
        Friend Const SfVisible As Long = 2, SfColor As Long = 8, SfSize As Long = 64, SfSelected As Long = 128, SfGeometry As Long = 786432

        <NonSerialized> Public Event Changed(sender As Object, e As CogChangedEventArgs)
        <NonSerialized> Public Event Dragging(sender As Object, e As CogDraggingEventArgs)
        <NonSerialized> Public Event DraggingStopped(sender As Object, e As CogDraggingEventArgs)

        Private vis As Boolean = True, sel As Boolean, col As CogColorConstants = CogColorConstants.Green
        ''' <summary>GraphicDOFEnable as a number; 0 means the display may not move the shape.</summary>
        Friend Dof As Integer

        Public Property Interactive As Boolean
        Public Property SelectedColor As CogColorConstants = CogColorConstants.Cyan
        Public Property DragColor As CogColorConstants = CogColorConstants.Cyan
        Public Property LineWidthInScreenPixels As Integer = 1
        Public Property SelectedLineWidthInScreenPixels As Integer = 2
        Public Property DragLineWidthInScreenPixels As Integer = 1
        Public Property SelectedSpaceName As String = "."
        Public Property TipText As String = ""

        Public Property Visible As Boolean
            Get
                Return vis
            End Get
            Set(value As Boolean)
                If vis <> value Then vis = value : Raise(SfVisible)
            End Set
        End Property
        Public Property Selected As Boolean
            Get
                Return sel
            End Get
            Set(value As Boolean)
                If sel <> value Then sel = value : Raise(SfSelected)
            End Set
        End Property
        Public Property Color As CogColorConstants
            Get
                Return col
            End Get
            Set(value As CogColorConstants)
                If col <> value Then col = value : Raise(SfColor)
            End Set
        End Property

        Friend Sub Raise(flags As Long)
            RaiseEvent Changed(Me, New CogChangedEventArgs(flags))
        End Sub

        Friend Sub RaiseDragging(stopped As Boolean)
            If stopped Then RaiseEvent DraggingStopped(Me, New CogDraggingEventArgs) Else RaiseEvent Dragging(Me, New CogDraggingEventArgs)
        End Sub

        Protected Sub SetGeo(ByRef field As Double, value As Double, flags As Long)
            If field <> value Then field = value : Raise(flags)
        End Sub

        ''' <summary>The outline in the shape's own space, and whether it closes.</summary>
        Friend Overridable Function Outline() As PointF()
            Return {}
        End Function
        Friend Overridable ReadOnly Property Closed As Boolean = True

        Friend Overridable Function ScreenOutline(toScreen As CogTransform2DLinear) As PointF()
            Return MapAll(toScreen, Outline())
        End Function

        Friend Shared Function MapAll(t As CogTransform2DLinear, pts As PointF()) As PointF()
            Return pts.Select(Function(p) MapF(t, p.X, p.Y)).ToArray()
        End Function

        Friend Shared Function MapF(t As CogTransform2DLinear, x As Double, y As Double) As PointF
            Dim mx, my As Double
            t.MapPoint(x, y, mx, my)
            Return New PointF(CSng(mx), CSng(my))
        End Function

        Friend Shared Function ToColor(c As CogColorConstants) As Color
            Return System.Drawing.Color.FromArgb(255, System.Drawing.Color.FromArgb(c))
        End Function

        Friend Function MakePen() As Pen
            ' Selection changes only the line width in this stub: SelectedColor, DragColor,
            ' DragLineWidthInScreenPixels and DragLineStyle are never read, while VisionPro draws
            ' a selected or dragged shape with those settings.
            Return New Pen(ToColor(col), If(sel, SelectedLineWidthInScreenPixels, LineWidthInScreenPixels))
        End Function

        ''' <summary>Draws the shape; toScreen maps its space to display pixels.</summary>
        Friend Overridable Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Dim pts = ScreenOutline(toScreen)
            If pts.Length < 2 Then Return
            Using pen = MakePen()
                If Closed Then g.DrawPolygon(pen, pts) Else g.DrawLines(pen, pts)
            End Using
        End Sub

        Friend Overridable Function HitTest(p As PointF, toScreen As CogTransform2DLinear) As Boolean
            Dim pts = ScreenOutline(toScreen)
            If pts.Length < 2 Then Return False
            Using path As New GraphicsPath, pen As New Pen(System.Drawing.Color.Black, 9)
                If Closed AndAlso pts.Length > 2 Then path.AddPolygon(pts) Else path.AddLines(pts)
                Return (Closed AndAlso path.IsVisible(p)) OrElse path.IsOutlineVisible(p, pen)
            End Using
        End Function

        ''' <summary>Moves the shape by (dx, dy) of its own space (dragging on a display).</summary>
        Friend MustOverride Sub MoveBy(dx As Double, dy As Double)
    End Class

    <Serializable>
    Public Class CogCircle
        Inherits CogShape
        Friend Const SfMoved As Long = 266288758784
        Private cx, cy, r As Double

        Public Sub New()
            Radius = 10
        End Sub

        Public Property CenterX As Double
            Get
                Return cx
            End Get
            Set(value As Double)
                SetGeo(cx, value, SfMoved)
            End Set
        End Property
        Public Property CenterY As Double
            Get
                Return cy
            End Get
            Set(value As Double)
                SetGeo(cy, value, SfMoved)
            End Set
        End Property
        Public Property Radius As Double
            Get
                Return r
            End Get
            Set(value As Double)
                SetGeo(r, value, SfSize)
            End Set
        End Property
        Public Property GraphicDOFEnable As CogCircleDOFConstants
            Get
                Return CType(Dof, CogCircleDOFConstants)
            End Get
            Set(value As CogCircleDOFConstants)
                Dof = value
            End Set
        End Property

        Friend Overrides Function Outline() As PointF()
            Return Enumerable.Range(0, 64).Select(Function(i) New PointF(CSng(cx + r * Math.Cos(i * Math.PI / 32)), CSng(cy + r * Math.Sin(i * Math.PI / 32)))).ToArray()
        End Function

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            cx += dx
            cy += dy
            Raise(SfMoved)
        End Sub
    End Class

    <Serializable>
    Public Class CogEllipse
        Inherits CogShape
        Private cx, cy, rx, ry, rot As Double

        Public Property CenterX As Double
            Get
                Return cx
            End Get
            Set(value As Double)
                SetGeo(cx, value, SfGeometry)
            End Set
        End Property
        Public Property CenterY As Double
            Get
                Return cy
            End Get
            Set(value As Double)
                SetGeo(cy, value, SfGeometry)
            End Set
        End Property
        Public Property RadiusX As Double
            Get
                Return rx
            End Get
            Set(value As Double)
                SetGeo(rx, value, SfSize)
            End Set
        End Property
        Public Property RadiusY As Double
            Get
                Return ry
            End Get
            Set(value As Double)
                SetGeo(ry, value, SfSize)
            End Set
        End Property
        Public Property GraphicDOFEnable As CogEllipseDOFConstants
            Get
                Return CType(Dof, CogEllipseDOFConstants)
            End Get
            Set(value As CogEllipseDOFConstants)
                Dof = value
            End Set
        End Property

        Public Sub SetCenterXYRadiusXYRotation(centerX As Double, centerY As Double, radiusX As Double, radiusY As Double, rotation As Double)
            cx = centerX : cy = centerY : rx = radiusX : ry = radiusY : rot = rotation
            Raise(SfGeometry Or SfSize)
        End Sub

        Friend Overrides Function Outline() As PointF()
            Return Enumerable.Range(0, 64).Select(Function(i)
                                                      Dim a = i * Math.PI / 32, x = rx * Math.Cos(a), y = ry * Math.Sin(a)
                                                      Return New PointF(CSng(cx + x * Math.Cos(rot) - y * Math.Sin(rot)), CSng(cy + x * Math.Sin(rot) + y * Math.Cos(rot)))
                                                  End Function).ToArray()
        End Function

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            cx += dx
            cy += dy
            Raise(SfGeometry)
        End Sub
    End Class

    ''' <summary>A rectangle with centre, side lengths, Rotation of the X side and Skew of the Y side (radians).</summary>
    <Serializable>
    Public Class CogRectangleAffine
        Inherits CogShape
        Friend Const SfMoved As Long = 2146238108270592
        Private cx, cy, rot, skw As Double, sx As Double = 100, sy As Double = 100

        Public Property CenterX As Double
            Get
                Return cx
            End Get
            Set(value As Double)
                SetGeo(cx, value, SfMoved)
            End Set
        End Property
        Public Property CenterY As Double
            Get
                Return cy
            End Get
            Set(value As Double)
                SetGeo(cy, value, SfMoved)
            End Set
        End Property
        Public Property SideXLength As Double
            Get
                Return sx
            End Get
            Set(value As Double)
                SetGeo(sx, value, SfSize)
            End Set
        End Property
        Public Property SideYLength As Double
            Get
                Return sy
            End Get
            Set(value As Double)
                SetGeo(sy, value, SfSize)
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return rot
            End Get
            Set(value As Double)
                SetGeo(rot, value, SfGeometry)
            End Set
        End Property
        Public Property Skew As Double
            Get
                Return skw
            End Get
            Set(value As Double)
                SetGeo(skw, value, SfGeometry)
            End Set
        End Property
        Public Property GraphicDOFEnable As CogRectangleAffineDOFConstants
            Get
                Return CType(Dof, CogRectangleAffineDOFConstants)
            End Get
            Set(value As CogRectangleAffineDOFConstants)
                Dof = value
            End Set
        End Property

        ''' <summary>Maps (s, t) of the unit square centred on 0 onto the rectangle.</summary>
        Friend Function UnitToShape() As CogTransform2DLinear
            Return CogTransform2DLinear.FromMatrix(sx * Math.Cos(rot), -sy * Math.Sin(rot + skw), sx * Math.Sin(rot), sy * Math.Cos(rot + skw), cx, cy)
        End Function

        Friend Overrides Function Outline() As PointF()
            Return MapAll(UnitToShape(), {New PointF(-0.5F, -0.5F), New PointF(0.5F, -0.5F), New PointF(0.5F, 0.5F), New PointF(-0.5F, 0.5F)})
        End Function

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            cx += dx
            cy += dy
            Raise(SfMoved)
        End Sub
    End Class

    ''' <summary>An axis-aligned rectangle.</summary>
    <Serializable>
    Public Class CogRectangle
        Inherits CogShape
        Friend CX, CY, Wd, Ht As Double

        Public Property GraphicDOFEnable As CogRectangleDOFConstants
            Get
                Return CType(Dof, CogRectangleDOFConstants)
            End Get
            Set(value As CogRectangleDOFConstants)
                Dof = value
            End Set
        End Property

        Public Sub SetCenterWidthHeight(centerX As Double, centerY As Double, width As Double, height As Double)
            CX = centerX : CY = centerY : Wd = width : Ht = height
            Raise(SfGeometry Or SfSize)
        End Sub

        Friend Overrides Function Outline() As PointF()
            Dim l = CSng(CX - Wd / 2), t = CSng(CY - Ht / 2), r = CSng(CX + Wd / 2), b = CSng(CY + Ht / 2)
            Return {New PointF(l, t), New PointF(r, t), New PointF(r, b), New PointF(l, b)}
        End Function

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            CX += dx
            CY += dy
            Raise(SfGeometry)
        End Sub
    End Class

    <Serializable>
    Public Class CogLineSegment
        Inherits CogShape
        Private x0, y0, x1, y1 As Double

        Public Property DragLineStyle As CogGraphicLineStyleConstants
        Public Property StartPointAdornment As CogLineSegmentAdornmentConstants
        Public Property EndPointAdornment As CogLineSegmentAdornmentConstants

        Public Property StartX As Double
            Get
                Return x0
            End Get
            Set(value As Double)
                SetGeo(x0, value, SfGeometry)
            End Set
        End Property
        Public Property StartY As Double
            Get
                Return y0
            End Get
            Set(value As Double)
                SetGeo(y0, value, SfGeometry)
            End Set
        End Property
        Public Property EndX As Double
            Get
                Return x1
            End Get
            Set(value As Double)
                SetGeo(x1, value, SfGeometry)
            End Set
        End Property
        Public Property EndY As Double
            Get
                Return y1
            End Get
            Set(value As Double)
                SetGeo(y1, value, SfGeometry)
            End Set
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt((x1 - x0) ^ 2 + (y1 - y0) ^ 2)
            End Get
        End Property
        ''' <summary>Direction from start to end (radians).</summary>
        Public ReadOnly Property Rotation As Double
            Get
                Return Math.Atan2(y1 - y0, x1 - x0)
            End Get
        End Property
        Public Property GraphicDOFEnable As CogLineSegmentDOFConstants
            Get
                Return CType(Dof, CogLineSegmentDOFConstants)
            End Get
            Set(value As CogLineSegmentDOFConstants)
                Dof = value
            End Set
        End Property

        ''' <summary>
        ''' Lays the segment through the image centre, keeping its direction, 50 display pixels long when scaleX/scaleY
        ''' are the image units per display pixel (at most half the image's smaller side).
        ''' </summary>
        Public Sub FitToImage(image As ICogImage, scaleX As Double, scaleY As Double)
            Dim a = Rotation, half = Math.Min(25 * Math.Sqrt(Math.Abs(scaleX * scaleY)), Math.Min(image.Width, image.Height) / 4)
            x0 = image.Width / 2 - half * Math.Cos(a) : y0 = image.Height / 2 - half * Math.Sin(a)
            x1 = image.Width / 2 + half * Math.Cos(a) : y1 = image.Height / 2 + half * Math.Sin(a)
            Raise(SfGeometry Or SfSize)
        End Sub

        Friend Overrides Function Outline() As PointF()
            Return {New PointF(CSng(x0), CSng(y0)), New PointF(CSng(x1), CSng(y1))}
        End Function
        Friend Overrides ReadOnly Property Closed As Boolean = False

        Friend Overrides Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Dim pts = ScreenOutline(toScreen)
            Using pen = MakePen()
                If EndPointAdornment <> 0 Then pen.EndCap = LineCap.ArrowAnchor
                If StartPointAdornment <> 0 Then pen.StartCap = LineCap.RoundAnchor
                g.DrawLine(pen, pts(0), pts(1))
            End Using
        End Sub

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            x0 += dx : x1 += dx
            y0 += dy : y1 += dy
            Raise(SfGeometry)
        End Sub
    End Class

    ''' <summary>A cross of SizeInScreenPixels at (X, Y).</summary>
    <Serializable>
    Public Class CogPointMarker
        Inherits CogShape
        Private px, py As Double
        Public Property SizeInScreenPixels As Integer = 10

        Public Property X As Double
            Get
                Return px
            End Get
            Set(value As Double)
                SetGeo(px, value, SfGeometry)
            End Set
        End Property
        Public Property Y As Double
            Get
                Return py
            End Get
            Set(value As Double)
                SetGeo(py, value, SfGeometry)
            End Set
        End Property

        Friend Overrides Function ScreenOutline(toScreen As CogTransform2DLinear) As PointF()
            Dim c = MapF(toScreen, px, py), h = SizeInScreenPixels / 2.0F
            Return {New PointF(c.X - h, c.Y - h), New PointF(c.X + h, c.Y - h), New PointF(c.X + h, c.Y + h), New PointF(c.X - h, c.Y + h)}
        End Function

        Friend Overrides Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Dim c = MapF(toScreen, px, py), h = SizeInScreenPixels / 2.0F
            Using pen = MakePen()
                g.DrawLine(pen, c.X - h, c.Y, c.X + h, c.Y)
                g.DrawLine(pen, c.X, c.Y - h, c.X, c.Y + h)
            End Using
        End Sub

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            px += dx
            py += dy
            Raise(SfGeometry)
        End Sub
    End Class

    ''' <summary>A text at (X, Y), drawn in display pixels.</summary>
    <Serializable>
    Public Class CogGraphicLabel
        Inherits CogShape
        Friend X, Y As Double
        Private txt As String = ""
        Public Property Font As Font = Control.DefaultFont
        Public Property Alignment As CogGraphicLabelAlignmentConstants

        Public Property Text As String
            Get
                Return txt
            End Get
            Set(value As String)
                txt = value : Raise(SfSize)
            End Set
        End Property

        Public Sub SetXYText(x As Double, y As Double, text As String)
            Me.X = x : Me.Y = y : txt = text
            Raise(SfGeometry Or SfSize)
        End Sub

        Friend Overrides Function ScreenOutline(toScreen As CogTransform2DLinear) As PointF()
            Dim p = MapF(toScreen, X, Y), s = TextRenderer.MeasureText(If(txt, ""), Font)
            If Alignment = CogGraphicLabelAlignmentConstants.BaselineCenter Then p = New PointF(p.X - s.Width / 2.0F, p.Y - s.Height)
            Return {p, New PointF(p.X + s.Width, p.Y), New PointF(p.X + s.Width, p.Y + s.Height), New PointF(p.X, p.Y + s.Height)}
        End Function

        Friend Overrides Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Using b As New SolidBrush(ToColor(Color))
                g.DrawString(txt, Font, b, ScreenOutline(toScreen)(0))
            End Using
        End Sub

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            X += dx
            Y += dy
            Raise(SfGeometry)
        End Sub
    End Class

    ''' <summary>Shapes drawn through a live ParentFromChildTransform (child space to the composite's space).</summary>
    <Serializable>
    Public Class CogCompositeShape
        Inherits CogShape
        Friend ReadOnly Shapes As New List(Of CogShape)
        Public ReadOnly Property ParentFromChildTransform As New CogTransform2DLinear

        Public Property GraphicDOFEnable As CogCompositeShapeDOFConstants
            Get
                Return CType(Dof, CogCompositeShapeDOFConstants)
            End Get
            Set(value As CogCompositeShapeDOFConstants)
                Dof = value
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Dim t = toScreen.Compose(ParentFromChildTransform)
            For Each s In Shapes
                s.Draw(g, t)
            Next
        End Sub

        Friend Overrides Function HitTest(p As PointF, toScreen As CogTransform2DLinear) As Boolean
            Dim t = toScreen.Compose(ParentFromChildTransform)
            Return Shapes.Any(Function(s) s.HitTest(p, t))
        End Function

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
            ParentFromChildTransform.TranslationX += dx
            ParentFromChildTransform.TranslationY += dy
            Raise(SfGeometry)
        End Sub
    End Class

End Namespace
