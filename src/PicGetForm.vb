#Region "-------------------------------------------MyTips-------------------------------------------"
'工具：VS2010
'名称：截图器
#End Region
#Region "-------------------------------------------导入命名空间-------------------------------------------"

#End Region
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Cursor


''' <summary>
''' Captures a user-chosen area of the primary screen into Bitmap_memory. On load, Ayaya takes a
''' snapshot of the screen and shows it in a borderless full-screen Frm, filled by Pb. Mouse down
''' records the start corner, and each mouse move stretches the rectangle, keeps a normalized copy
''' in _RcDraw and repaints, so FormPaint draws a dotted red outline. Mouse up calls Draw, which
''' copies that area out of the snapshot, then releases the graphics, this form, the snapshot and
''' Frm. SHUBIAO_CLICK tracks the drag: it goes from 0 to 1 on press and back to 0 on release.
''' </summary>
Public Class PicGetForm
#Region "-------------------------------------------公共变量-------------------------------------------"
    ''' <summary>
    ''' Holds the capture result. It is set only when Draw gets through without an exception.
    ''' </summary>
    Public Bitmap_memory As Image

    ''' <summary>
    ''' Pen width of the outline, and also the amount Draw trims from the copied width and height;
    ''' with 4, a 100x60 selection yields 96x56.
    ''' </summary>
    Public ShowWidth As Integer = 4

#End Region

    '================================================
    Private Frm As New Form
    Private Pb As New PictureBox
    Private Lbl As New Label
    '================================================
    Dim SHUBIAO As Integer = 1
    ''' <summary>
    ''' 0 means no drag is in progress; 1 means the start corner is stored in RcDraw.
    ''' </summary>
    Dim SHUBIAO_CLICK As Integer = 0
    Dim RcDraw As New Rectangle
    ''' <summary>
    ''' Copy of RcDraw with X and Y moved to the smaller corner, so dragging up or left still gives
    ''' positive width and height; both painting and copying read it.
    ''' </summary>
    Dim _RcDraw As Rectangle
    ''' <summary>
    ''' Created from Pb once Frm is shown; Label draws on it directly, outside Paint, so the next
    ''' Refresh erases that text.
    ''' </summary>
    Dim g As Graphics
    Dim Brush As Brushes
    Dim ShowTag As Boolean = False
    '================================================
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Keeps this host form out of view; the only visible window is Frm.
        Me.Location = New Point(-1000, -1000)
        Ayaya()                                           '加载自定义窗体函数
    End Sub
    Private Sub Ayaya()
        '-------------------------------------------------------------------------------------------------------------------------------------------
        Dim Pic_one_bmp As Bitmap                                                               '截图窗体大小Bmp
        Dim Point_Frm_LocationOrigin As New Point(0, 0)                                         '截图窗体源起始位置
        ' Only the primary screen's width and height are used, so other monitors are not captured.
        Dim Point_Frm_Size As New Point(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)    '截图窗体大小数字
        Pic_one_bmp = New Bitmap(Point_Frm_Size.X, Point_Frm_Size.Y, Imaging.PixelFormat.Format32bppArgb)     '截图窗体大小Bmp生成！
        Using Pic_one_Graphics As Graphics = Graphics.FromImage(Pic_one_bmp)
            Pic_one_Graphics.CopyFromScreen(Point_Frm_LocationOrigin, Point_Frm_LocationOrigin, Point_Frm_Size)  '生成的Bmp作用域
        End Using
        '-------------------------------------------------------------------------------------------------------------------------------------------
        With Frm            '截图窗体大小属性
            .Name = "Ayaya"
            .StartPosition = FormStartPosition.Manual
            .Location = New Point(0, 0)
            ' Frm sits at the screen origin with the screen's size, so Pb pixels line up with
            ' screen pixels.
            .Size = Point_Frm_Size
            .FormBorderStyle = FormBorderStyle.None
            .Text = .Name
            .ShowInTaskbar = False
        End With
        '-------------------------------------------------------------------------------------------------------------------------------------------
        With Pb
            .Name = "PB"                                                                                         '截图窗体大小属性
            .Dock = DockStyle.Fill
            .Image = Pic_one_bmp
        End With
        Frm.Controls.Add(Pb)                                                                                     '截图窗体大小面板添加！
        ' Pb covers all of Frm's client area, so mouse input reaches Pb and the handlers are
        ' attached there.
        AddHandler Pb.DoubleClick, AddressOf Frm_DoubleClick
        AddHandler Pb.MouseDown, AddressOf Frm_MouseDown
        AddHandler Pb.MouseMove, AddressOf Frm_MouseMove
        AddHandler Pb.MouseUp, AddressOf MouseUp_
        AddHandler Pb.Paint, AddressOf FormPaint
        AddHandler Frm.KeyDown, AddressOf Frm_KeyDown       '截图窗体大小面板添加！
        Frm.Show()
        '================================================
        g = Pb.CreateGraphics()
        '================================================
    End Sub
    Private Sub Frm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    End Sub
    Private Sub Frm_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.X > _RcDraw.X And e.Y > _RcDraw.Y And e.X < _RcDraw.X + _RcDraw.Width And e.Y < _RcDraw.Y + _RcDraw.Height Then

        End If

    End Sub
    Private Sub Label(ByVal e As System.Windows.Forms.MouseEventArgs)
        '=============================
        '左上角字样
        Using HintFont As New Font("宋体", 10, FontStyle.Bold)
            g.DrawString("按住鼠标左键不放选择截图区域", HintFont, Brushes.Black, e.X + 10, e.Y + 1)
        End Using
        '=============================
    End Sub
    Private Sub Frm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)  '鼠标按下
        Select Case SHUBIAO   '鼠标是否改成十字样式
            Case 1
                ' Only the first press of a drag records the start corner.
                If SHUBIAO_CLICK = 0 Then
                    '获得起始坐标
                    RcDraw.X = e.X
                    RcDraw.Y = e.Y
                    SHUBIAO_CLICK = 1
                End If
        End Select
    End Sub
    Private Sub Frm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)  '鼠标移动
        Select Case SHUBIAO   '鼠标是否改成十字样式
            Case 1
                If SHUBIAO_CLICK = 1 Then
                    ' Example: start X=100 and cursor at 250 gives width 149; cursor at 40 gives
                    ' |40-100-1| = 61, and X then moves to 40, so the rectangle spans 40 to 101.
                    RcDraw.Width = Math.Abs(e.X - RcDraw.X - 1)
                    RcDraw.Height = Math.Abs(e.Y - RcDraw.Y - 1)

                    _RcDraw = RcDraw
                    If (e.X < _RcDraw.X) Then
                        _RcDraw.X = e.X
                    End If
                    If (e.Y < _RcDraw.Y) Then
                        _RcDraw.Y = e.Y
                    End If
                    ' Refresh invalidates the whole control and paints at once, so FormPaint
                    ' redraws the outline from the current _RcDraw.
                    Pb.Invalidate(_RcDraw)
                    Pb.Refresh()
                    ' The hint goes on after the refresh, which would otherwise paint over it.
                    Label(e)
                End If
        End Select
    End Sub
    Private Sub MouseUp_(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)           '鼠标松开
        Select Case SHUBIAO   '鼠标是否改成十字样式
            Case 1
                If SHUBIAO_CLICK = 1 Then
                    '获取终止坐标
                    RcDraw.Width = e.X - RcDraw.X
                    RcDraw.Height = e.Y - RcDraw.Y

                    SHUBIAO_CLICK = 0
                    ' Draw must run before the Dispose calls, because it copies from the
                    ' snapshot shown in Pb.
                    Draw()
                    g.Dispose()
                    ' Disposes this PicGetForm itself; Bitmap_memory is a separate bitmap and is
                    ' not disposed here.
                    Dispose()
                    Pb.Image.Dispose()
                    Frm.Dispose()
                End If
        End Select
    End Sub
    Private Sub FormPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using p As New Pen(Color.Red, ShowWidth)
            p.DashStyle = Drawing2D.DashStyle.Dot
            ' This local shadows the field g and draws through the paint event's surface.
            Dim g As Graphics = e.Graphics
            g.DrawRectangle(p, _RcDraw)
        End Using
    End Sub
    Private Sub Draw()
        ' Any exception, such as a width or height of zero or less after trimming ShowWidth, is
        ' swallowed and leaves Bitmap_memory unchanged.
        Try
            Pb.Refresh()
            Dim SizeX_, SizeY_, PicX_, PicY_ As Integer
            SizeX_ = _RcDraw.Width - ShowWidth
            SizeY_ = _RcDraw.Height - ShowWidth
            PicX_ = _RcDraw.X
            PicY_ = _RcDraw.Y
            ' The source rectangle starts one pixel inside the corner; for _RcDraw at (40,30)
            ' sized 61x50, pixels from (41,31) fill a 57x46 bitmap.
            Bitmap_memory = New Bitmap(SizeX_, SizeY_)
            Using gg As Graphics = Graphics.FromImage(Bitmap_memory)
                ' Pb shows the snapshot unscaled from its corner, so Pb client coordinates are
                ' snapshot pixels. Copying from the snapshot, not the screen, leaves out the
                ' outline that Refresh paints over the edge of the area.
                gg.DrawImage(Pb.Image, New Rectangle(0, 0, SizeX_, SizeY_), New Rectangle(PicX_ + 1, PicY_ + 1, SizeX_, SizeY_), GraphicsUnit.Pixel)
            End Using

        Catch ex As Exception

        End Try
    End Sub


End Class
