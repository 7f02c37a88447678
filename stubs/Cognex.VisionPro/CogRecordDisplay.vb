' Stand-in for Cognex VisionPro (display controls): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Cognex.VisionPro.Display

Namespace Cognex.VisionPro

    ''' <summary>A run or training record shown on a display.</summary>
    Public Interface ICogRecord
    End Interface

    ''' <summary>Records whose shapes a display draws over its image (implemented by the tools' records).</summary>
    Friend Interface ICogRecordGraphics
        Function Graphics() As IEnumerable(Of CogShape)
    End Interface

    ''' <summary>The shapes of a display, each under a group name, drawn in order (last on top).</summary>
    Public Class CogGraphicCollection
        Private ReadOnly owner As Control
        Friend ReadOnly Items As New List(Of CogShape), Groups As New List(Of String)

        Friend Sub New(owner As Control)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As CogShape
            Get
                Return Items(index)
            End Get
        End Property

        ''' <summary>The group names, each once, in drawing order.</summary>
        Public ReadOnly Property ZOrderGroups As List(Of String)
            Get
                Return Groups.Distinct().ToList()
            End Get
        End Property

        Public Sub Add(graphic As CogShape, groupName As String, Optional selectable As Boolean = True)
            Insert(Items.Count, graphic, groupName)
        End Sub

        Friend Sub Insert(index As Integer, graphic As CogShape, groupName As String)
            Items.Insert(index, graphic)
            Groups.Insert(index, groupName)
            AddHandler graphic.Changed, AddressOf Repaint
            owner.Invalidate()
        End Sub

        ''' <summary>Index of the first graphic of the group, or -1.</summary>
        Public Function FindItem(groupName As String, zOrder As CogDisplayZOrderConstants) As Integer
            Return Groups.IndexOf(groupName)
        End Function

        ''' <summary>Removes every graphic of the group.</summary>
        Public Sub Remove(groupName As String)
            For i = Items.Count - 1 To 0 Step -1
                If Groups(i) = groupName Then RemoveAt(i)
            Next
            owner.Invalidate()
        End Sub

        Public Sub Clear()
            For i = Items.Count - 1 To 0 Step -1
                RemoveAt(i)
            Next
            owner.Invalidate()
        End Sub

        Private Sub RemoveAt(i As Integer)
            RemoveHandler Items(i).Changed, AddressOf Repaint
            Items.RemoveAt(i)
            Groups.RemoveAt(i)
        End Sub

        Private Sub Repaint(sender As Object, e As CogChangedEventArgs)
            owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' What both display controls do. Spaces: "*" display pixels, "#" image pixels, "." and the other names of the
    ''' image's tree. Display pixel = control centre + Zoom * (image pixel + (PanX, PanY)), so Pan = -P shows image
    ''' pixel P in the middle, and Fit puts the whole image in view.
    ''' </summary>
    Public MustInherit Class CogDisplayBase
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private Shared ReadOnly MenuTexts As String() = {"指针(&P)", "平移(&A)", "放大(&I)", "缩小(&O)", "缩放 100%(&Z)", "适合图像(&F)", "适合图像与图形(&I)",
            "图像自动适应(&A)", "图像自动适合图形(&I)", "显示工具提示(&T)", "保持图像区域(&M)", "像素网格(&G)", "子像素网格(&S)", "缩放齿轮(&W)", "颜色图(&C)...", "将图像保存到文件(&F)..."}
        Private ReadOnly noImageTree As New CogCoordinateSpaceTree
        Private img As ICogImage, rec As ICogRecord, bmp As Bitmap
        Private zoomV As Double = 1, panXV, panYV As Double
        Private mapV As CogDisplayColorMapPredefinedConstants, lowV As Double, highV As Double = 1
        Private dragShape As CogShape, panning As Boolean, lastPt As Point
        Private tips As New ToolTip, tipsOn As Boolean = True

        Public ReadOnly Property InteractiveGraphics As CogGraphicCollection
        Public ReadOnly Property StaticGraphics As CogGraphicCollection
        Public Property MouseMode As CogDisplayMouseModeConstants
        Public Property MouseWheelMode As CogDisplayMouseWheelModeConstants
        Public Property MouseWheelSensitivity As Double = 1
        Public Property OcxState As AxHost.State
        Public Property ColorMapLowerClipColor As Color = Color.Black
        Public Property ColorMapUpperClipColor As Color = Color.Black

        Public Sub New()
            InteractiveGraphics = New CogGraphicCollection(Me)
            StaticGraphics = New CogGraphicCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.Black
            ContextMenuStrip = New ContextMenuStrip
            For i = 0 To MenuTexts.Length - 1
                Dim k = i
                ContextMenuStrip.Items.Add(MenuTexts(i), Nothing, Sub() MenuClick(k))
            Next
        End Sub

        Private Sub MenuClick(k As Integer)
            ' Entries 10 to 14 have no case here, so choosing them does nothing, while VisionPro's
            ' display menu switches the feature each of those entries names.
            Select Case k
                Case 0 : MouseMode = CogDisplayMouseModeConstants.Pointer
                Case 1 : MouseMode = CogDisplayMouseModeConstants.Pan
                Case 2 : Zoom *= 2
                Case 3 : Zoom /= 2
                Case 4 : Zoom = 1
                Case 5 To 8 : Fit()
                Case 9 : tipsOn = Not tipsOn
                Case 15
                    If img Is Nothing Then Return
                    Using d As New SaveFileDialog With {.Filter = "BMP|*.bmp|PNG|*.png|JPEG|*.jpg"}
                        If d.ShowDialog(Me) = DialogResult.OK Then DirectCast(img, CogImageBase).Save(d.FileName)
                    End Using
            End Select
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Image As ICogImage
            Get
                Return img
            End Get
            Set(value As ICogImage)
                Dim refit = value IsNot Nothing AndAlso (img Is Nothing OrElse img.Width <> value.Width OrElse img.Height <> value.Height)
                img = value
                bmp = Nothing
                If refit Then Fit()
                Invalidate()
            End Set
        End Property

        Public Property Record As ICogRecord
            Get
                Return rec
            End Get
            Set(value As ICogRecord)
                For Each s In RecordShapes()
                    RemoveHandler s.Changed, AddressOf RecordShapeChanged
                Next
                rec = value
                For Each s In RecordShapes()
                    AddHandler s.Changed, AddressOf RecordShapeChanged
                Next
                Invalidate()
            End Set
        End Property

        ''' <summary>A shape of the shown record (such as a dragged train region) changed: draw it at its new place.</summary>
        Private Sub RecordShapeChanged(sender As Object, e As CogChangedEventArgs)
            Invalidate()
        End Sub

        ''' <summary>The image's coordinate-space tree.</summary>
        Public ReadOnly Property UserPixelTree As CogCoordinateSpaceTree
            Get
                Dim im = TryCast(img, CogImageBase)
                Return If(im Is Nothing, noImageTree, im.Tree)
            End Get
        End Property

        Public Property Zoom As Double
            Get
                Return zoomV
            End Get
            Set(value As Double)
                zoomV = value
                Invalidate()
            End Set
        End Property
        Public Property PanX As Double
            Get
                Return panXV
            End Get
            Set(value As Double)
                panXV = value
                Invalidate()
            End Set
        End Property
        Public Property PanY As Double
            Get
                Return panYV
            End Get
            Set(value As Double)
                panYV = value
                Invalidate()
            End Set
        End Property

        ''' <summary>None shows the image as it is; Grey paints values (0..1) below/above the ROI limits in the clip colours.</summary>
        Public Property ColorMapPredefined As CogDisplayColorMapPredefinedConstants
            Get
                Return mapV
            End Get
            Set(value As CogDisplayColorMapPredefinedConstants)
                mapV = value
                bmp = Nothing
                Invalidate()
            End Set
        End Property
        Public Property ColorMapLowerRoiLimit As Double
            Get
                Return lowV
            End Get
            Set(value As Double)
                lowV = value
                bmp = Nothing
            End Set
        End Property
        Public Property ColorMapUpperRoiLimit As Double
            Get
                Return highV
            End Get
            Set(value As Double)
                highV = value
                bmp = Nothing
            End Set
        End Property

        ''' <summary>Zooms and pans so the whole image is in view and centred.</summary>
        Public Sub Fit(Optional withGraphics As Boolean = False)
            ' withGraphics is never read, so the view always frames only the image, while
            ' VisionPro's Fit with True also brings the graphics into view.
            If img Is Nothing OrElse img.Width = 0 OrElse img.Height = 0 Then Return
            zoomV = If(ClientSize.Width > 0 AndAlso ClientSize.Height > 0, Math.Min(ClientSize.Width / img.Width, ClientSize.Height / img.Height), 1)
            panXV = -img.Width / 2
            panYV = -img.Height / 2
            Invalidate()
        End Sub

        Private Function ScreenFromPixel() As CogTransform2DLinear
            Return CogTransform2DLinear.FromMatrix(zoomV, 0, 0, zoomV, ClientSize.Width / 2 + zoomV * panXV, ClientSize.Height / 2 + zoomV * panYV)
        End Function

        Private Function Between(toSpace As String, fromSpace As String, screenFromPixel As CogTransform2DLinear) As CogTransform2DLinear
            Dim tree = UserPixelTree
            Dim rootFrom = Function(n As String) If(n = "*", tree.RootFrom("#").Compose(screenFromPixel.Inverse()), tree.RootFrom(n))
            Return rootFrom(toSpace).Inverse().Compose(rootFrom(fromSpace))
        End Function

        ''' <summary>Maps from space fromSpace into space toSpace, as the display now stands.</summary>
        Public Function GetTransform(toSpace As String, fromSpace As String) As ICogTransform2D
            Return Between(toSpace, fromSpace, ScreenFromPixel())
        End Function

        Private Function ToScreen(s As CogShape, screenFromPixel As CogTransform2DLinear) As CogTransform2DLinear
            Try
                Return Between("*", s.SelectedSpaceName, screenFromPixel)
            Catch ex As ArgumentException
                Return Nothing ' a space the shown image does not have
            End Try
        End Function

        Private Function AllShapes() As IEnumerable(Of CogShape)
            Return StaticGraphics.Items.Concat(Pickable())
        End Function

        ''' <summary>The shapes a click can reach: the record's (such as a train region) and the interactive graphics.</summary>
        Private Function Pickable() As IEnumerable(Of CogShape)
            Return RecordShapes().Concat(InteractiveGraphics.Items)
        End Function

        Private Function RecordShapes() As IEnumerable(Of CogShape)
            Dim r = TryCast(rec, ICogRecordGraphics)
            Return If(r Is Nothing, Enumerable.Empty(Of CogShape), r.Graphics())
        End Function

        Private Function ImageBitmap() As Bitmap
            If bmp IsNot Nothing Then Return bmp
            Dim im = DirectCast(img, CogImageBase)
            If mapV <> CogDisplayColorMapPredefinedConstants.Grey Then
                bmp = im.ToBitmap()
                Return bmp
            End If
            Dim g = im.Grey(), argb(g.Length - 1) As Integer
            For i = 0 To g.Length - 1
                Dim v = g(i) / 255.0
                If v < lowV Then
                    argb(i) = ColorMapLowerClipColor.ToArgb()
                ElseIf v > highV Then
                    argb(i) = ColorMapUpperClipColor.ToArgb()
                Else
                    Dim q = CInt(255 * (v - lowV) / Math.Max(highV - lowV, 0.000001))
                    argb(i) = Color.FromArgb(q, q, q).ToArgb()
                End If
            Next
            bmp = New Bitmap(im.W, im.H, PixelFormat.Format32bppArgb)
            Dim d = bmp.LockBits(New Rectangle(0, 0, im.W, im.H), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
            Runtime.InteropServices.Marshal.Copy(argb, 0, d.Scan0, argb.Length)
            bmp.UnlockBits(d)
            Return bmp
        End Function

        Private Sub Render(g As Graphics, screenFromPixel As CogTransform2DLinear)
            If img IsNot Nothing AndAlso img.Width > 0 Then
                g.InterpolationMode = InterpolationMode.NearestNeighbor
                g.PixelOffsetMode = PixelOffsetMode.Half
                g.Transform = screenFromPixel.GdiMatrix()
                g.DrawImage(ImageBitmap(), New RectangleF(0, 0, img.Width, img.Height))
                g.ResetTransform()
                g.PixelOffsetMode = PixelOffsetMode.Default
            End If
            For Each s In AllShapes().ToList()
                Dim t = ToScreen(s, screenFromPixel)
                If s.Visible AndAlso t IsNot Nothing Then s.Draw(g, t)
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ScreenFromPixel())
        End Sub

        ''' <summary>The image (at its own size) with the graphics drawn on it; without an image, what the display shows.</summary>
        Public Function CreateContentBitmap(content As CogDisplayContentBitmapConstants, region As Object, flags As Integer) As Bitmap
            Dim noImage = img Is Nothing OrElse img.Width = 0
            Dim b As New Bitmap(If(noImage, Math.Max(ClientSize.Width, 1), img.Width), If(noImage, Math.Max(ClientSize.Height, 1), img.Height), PixelFormat.Format24bppRgb)
            Using g = Graphics.FromImage(b)
                g.Clear(BackColor)
                Render(g, If(noImage, ScreenFromPixel(), New CogTransform2DLinear))
            End Using
            Return b
        End Function

        Private Function ShapeAt(p As Point, want As Func(Of CogShape, Boolean)) As CogShape
            Return Pickable().LastOrDefault(Function(s)
                                                               Dim t = ToScreen(s, ScreenFromPixel())
                                                               Return s.Visible AndAlso want(s) AndAlso t IsNot Nothing AndAlso s.HitTest(p, t)
                                                           End Function)
        End Function

        ''' <summary>Pointer mode: a click selects the interactive shape under it, the record's too (and unselects the rest) and drags it when it may move; Pan mode: dragging pans.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            lastPt = e.Location
            If MouseMode = CogDisplayMouseModeConstants.Pan Then
                panning = True
                Return
            End If
            Dim hit = ShapeAt(e.Location, Function(s) s.Interactive)
            For Each s In Pickable().ToList()
                If s IsNot hit Then s.Selected = False
            Next
            If hit Is Nothing Then Return
            hit.Selected = True
            ' Any non-zero Dof lets a drag move the whole shape here, whatever freedoms the value
            ' names, while VisionPro limits a drag to the enabled degrees of freedom and offers
            ' handles for freedoms such as size or rotation.
            If hit.Dof <> 0 Then dragShape = hit
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If panning Then
                panXV += (e.X - lastPt.X) / zoomV
                PanY += (e.Y - lastPt.Y) / zoomV
            ElseIf dragShape IsNot Nothing Then
                Dim t = ToScreen(dragShape, ScreenFromPixel())
                If t Is Nothing Then Return
                t = t.Inverse()
                Dim x0, y0, x1, y1 As Double
                t.MapPoint(lastPt.X, lastPt.Y, x0, y0)
                t.MapPoint(e.X, e.Y, x1, y1)
                dragShape.MoveBy(x1 - x0, y1 - y0)
                dragShape.RaiseDragging(False)
            ElseIf tipsOn Then
                Dim s = ShapeAt(e.Location, Function(x) Not String.IsNullOrEmpty(x.TipText))
                Dim text = If(s Is Nothing, "", s.TipText)
                If tips.GetToolTip(Me) <> text Then tips.SetToolTip(Me, text)
            End If
            lastPt = e.Location
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If dragShape IsNot Nothing Then dragShape.RaiseDragging(True)
            dragShape = Nothing
            panning = False
        End Sub

        ''' <summary>The wheel zooms about the point under the mouse.</summary>
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim z = zoomV * Math.Pow(1.25, e.Delta / 120.0 * MouseWheelSensitivity)
            panXV += (e.X - ClientSize.Width / 2) * (1 / z - 1 / zoomV)
            panYV += (e.Y - ClientSize.Height / 2) * (1 / z - 1 / zoomV)
            Zoom = z
        End Sub
    End Class

    ''' <summary>The display control that shows an image with its record and graphics.</summary>
    Public Class CogRecordDisplay
        Inherits CogDisplayBase
    End Class

End Namespace

Namespace Cognex.VisionPro.Display

    ''' <summary>The plain display control.</summary>
    Public Class CogDisplay
        Inherits CogDisplayBase
    End Class

    Public Enum CogDisplayColorMapPredefinedConstants
        None = 0
        Grey = 1
    End Enum

    Public Enum CogDisplayContentBitmapConstants
        Image = 0
    End Enum

    Public Enum CogDisplayMouseModeConstants
        Pointer = 0
        Pan = 1
    End Enum

    Public Enum CogDisplayMouseWheelModeConstants
        Zoom = 0
        Zoom1 = 1
    End Enum

    ''' <summary>Where a graphic is looked for; the stand-in keeps one order, so any value finds the same item.</summary>
    Public Enum CogDisplayZOrderConstants
        Front = 0
        Back = 1
        Top = 2
        Any = 3
    End Enum

End Namespace
