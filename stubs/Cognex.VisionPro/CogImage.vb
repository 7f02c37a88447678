' Stand-in for Cognex VisionPro (images and their coordinate spaces): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Cognex.VisionPro

    ''' <summary>An image that the tools and displays take.</summary>
    Public Interface ICogImage
        ReadOnly Property Width As Integer
        ReadOnly Property Height As Integer
        ''' <summary>The space that coordinates given for this image are in ("." unless a tool says otherwise).</summary>
        Property SelectedSpaceName As String
        Property HasChanged As Boolean
        ''' <summary>Maps from space fromSpace into space toSpace of this image's tree; an unknown name throws.</summary>
        Function GetTransform(toSpace As String, fromSpace As String) As ICogTransform2D
    End Interface

    ''' <summary>
    ''' Named coordinate spaces of one image: the root "." (user space), its child "#" (pixels: pixel (i, j) covers
    ''' i..i+1, j..j+1) and the spaces tools add, each kept as parent name + ParentFromChild transform.
    ''' </summary>
    <Serializable>
    Public Class CogCoordinateSpaceTree
        Public ReadOnly Property RootName As String = "."
        Private ReadOnly parents As New Dictionary(Of String, String)
        Private ReadOnly xforms As New Dictionary(Of String, CogTransform2DLinear)

        Friend Sub New()
            Add("#", ".", New CogTransform2DLinear)
        End Sub

        Friend Function Has(name As String) As Boolean
            Return name = RootName OrElse parents.ContainsKey(name)
        End Function

        Friend Sub Add(name As String, parent As String, parentFromChild As CogTransform2DLinear)
            RootFrom(parent)
            parents(name) = parent
            xforms(name) = New CogTransform2DLinear().Compose(parentFromChild)
        End Sub

        Friend Function RootFrom(name As String) As CogTransform2DLinear
            If name = RootName Then Return New CogTransform2DLinear
            If name Is Nothing OrElse Not parents.ContainsKey(name) Then Throw New ArgumentException("No coordinate space named """ & name & """ in this image.")
            Return RootFrom(parents(name)).Compose(xforms(name))
        End Function

        Friend Function GetTransform(toSpace As String, fromSpace As String) As CogTransform2DLinear
            Return RootFrom(toSpace).Inverse().Compose(RootFrom(fromSpace))
        End Function

        Friend Function Copy() As CogCoordinateSpaceTree
            Dim t As New CogCoordinateSpaceTree
            For Each k In parents.Keys
                t.parents(k) = parents(k)
                t.xforms(k) = xforms(k)
            Next
            Return t
        End Function
    End Class

    ''' <summary>Pixels (one grey plane, or R, G and B planes; row by row) plus the coordinate-space tree.</summary>
    <Serializable>
    Public MustInherit Class CogImageBase
        Implements ICogImage

        Friend Planes As Byte()() = {}
        Friend W, H As Integer
        Friend Tree As New CogCoordinateSpaceTree

        Public ReadOnly Property Width As Integer Implements ICogImage.Width
            Get
                Return W
            End Get
        End Property
        Public ReadOnly Property Height As Integer Implements ICogImage.Height
            Get
                Return H
            End Get
        End Property
        Public Property SelectedSpaceName As String = "." Implements ICogImage.SelectedSpaceName
        Public Property HasChanged As Boolean Implements ICogImage.HasChanged

        Public Function GetTransform(toSpace As String, fromSpace As String) As ICogTransform2D Implements ICogImage.GetTransform
            Return Tree.GetTransform(toSpace, fromSpace)
        End Function

        Friend Sub Allocate(width As Integer, height As Integer, planeCount As Integer)
            W = width
            H = height
            Planes = Enumerable.Range(0, planeCount).Select(Function(i) New Byte(width * height - 1) {}).ToArray()
        End Sub

        ''' <summary>Copies the pixels of a bitmap (grey = luminance when one plane).</summary>
        Friend Sub Load(bmp As Bitmap, planeCount As Integer)
            Allocate(bmp.Width, bmp.Height, planeCount)
            Dim raw(W * H * 4 - 1) As Byte
            Dim d = bmp.LockBits(New Rectangle(0, 0, W, H), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            For y = 0 To H - 1
                Marshal.Copy(d.Scan0 + y * d.Stride, raw, y * W * 4, W * 4)
            Next
            bmp.UnlockBits(d)
            For i = 0 To W * H - 1
                If planeCount = 1 Then
                    Planes(0)(i) = Luma(raw(4 * i + 2), raw(4 * i + 1), raw(4 * i))
                Else
                    For k = 0 To 2
                        Planes(k)(i) = raw(4 * i + 2 - k)
                    Next
                End If
            Next
        End Sub

        ''' <summary>A new bitmap with the pixels: 8-bit grey palette for one plane, 24-bit RGB for three.</summary>
        Public Function ToBitmap() As Bitmap
            Dim grey = Planes.Length = 1
            Dim bmp As New Bitmap(Math.Max(W, 1), Math.Max(H, 1), If(grey, PixelFormat.Format8bppIndexed, PixelFormat.Format24bppRgb))
            If grey Then
                Dim pal = bmp.Palette
                For i = 0 To 255
                    pal.Entries(i) = Color.FromArgb(i, i, i)
                Next
                bmp.Palette = pal
            End If
            If W = 0 OrElse H = 0 Then Return bmp
            Dim d = bmp.LockBits(New Rectangle(0, 0, W, H), ImageLockMode.WriteOnly, bmp.PixelFormat)
            Dim n = If(grey, 1, 3)
            Dim row(W * n - 1) As Byte
            For y = 0 To H - 1
                For x = 0 To W - 1
                    For k = 0 To n - 1
                        row(x * n + k) = Planes(If(grey, 0, 2 - k))(y * W + x)
                    Next
                Next
                Marshal.Copy(row, 0, d.Scan0 + y * d.Stride, row.Length)
            Next
            bmp.UnlockBits(d)
            Return bmp
        End Function

        ''' <summary>Writes the pixels to an image file in the format its extension names (BMP when unknown).</summary>
        Friend Sub Save(path As String)
            Dim ext = IO.Path.GetExtension(path).ToLowerInvariant()
            Dim fmt = If(ext = ".png", ImageFormat.Png, If(ext = ".jpg" OrElse ext = ".jpeg", ImageFormat.Jpeg, ImageFormat.Bmp))
            Using b = ToBitmap()
                b.Save(path, fmt)
            End Using
        End Sub

        ''' <summary>The grey plane (luminance for colour images).</summary>
        Friend Function Grey() As Byte()
            If Planes.Length = 1 Then Return Planes(0)
            Dim g(W * H - 1) As Byte
            For i = 0 To g.Length - 1
                g(i) = Luma(Planes(0)(i), Planes(1)(i), Planes(2)(i))
            Next
            Return g
        End Function

        Private Shared Function Luma(r As Integer, g As Integer, b As Integer) As Byte
            Return CByte((r * 299 + g * 587 + b * 114) \ 1000)
        End Function

        ''' <summary>A copy with its own pixels and space tree.</summary>
        Friend Function Copy() As CogImageBase
            Dim c = DirectCast(MemberwiseClone(), CogImageBase)
            c.Planes = Planes.Select(Function(pl) DirectCast(pl.Clone(), Byte())).ToArray()
            c.Tree = Tree.Copy()
            Return c
        End Function
    End Class

    ''' <summary>8-bit grey image.</summary>
    <Serializable>
    Public Class CogImage8Grey
        Inherits CogImageBase

        Public Sub New()
        End Sub

        Public Sub New(bmp As Bitmap)
            Load(bmp, 1)
        End Sub

        Friend Sub New(width As Integer, height As Integer, pixels As Byte())
            W = width
            H = height
            Planes = {pixels}
        End Sub

        Public Overloads Sub Allocate(width As Integer, height As Integer)
            Allocate(width, height, 1)
        End Sub
    End Class

    ''' <summary>24-bit colour image kept as three planes.</summary>
    <Serializable>
    Public Class CogImage24PlanarColor
        Inherits CogImageBase

        Public Sub New(bmp As Bitmap)
            Load(bmp, 3)
        End Sub
    End Class

    ''' <summary>Image conversions.</summary>
    Public NotInheritable Class CogImageConvert
        ''' <summary>The grey image of the given area; 0 for the width or height means the whole image (the only use).</summary>
        Public Shared Function GetIntensityImage(image As ICogImage, x As Integer, y As Integer, width As Integer, height As Integer) As CogImage8Grey
            If width <> 0 OrElse height <> 0 Then Throw New NotSupportedException("Only the whole image (0, 0, 0, 0) is converted.")
            Dim src = DirectCast(image, CogImageBase)
            Return New CogImage8Grey(src.W, src.H, DirectCast(src.Grey().Clone(), Byte())) With {.Tree = src.Tree.Copy(), .SelectedSpaceName = src.SelectedSpaceName}
        End Function
    End Class

End Namespace
