' Stand-in for Cognex VisionPro (editor controls: PMAlign and checkerboard editors, mask editor, tool strip, region editor):
' Cognex VisionPro can't be had here. Written only from how src/ calls it. Plain WinForms controls in the child trees
' that src/ walks by index and name.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro.Implementation
Imports Cognex.VisionPro.Internal

Namespace Cognex.VisionPro

    ''' <summary>Builds the editors' child trees.</summary>
    Friend Module EditorTree
        ''' <summary>A new control under parent, placed below the one added before it (in a new column past 420 pixels).</summary>
        Friend Function Kid(Of T As {Control, New})(parent As Control, name As String, Optional text As String = "") As T
            Dim c As New T With {.Name = name, .Text = text}
            Dim n = parent.Controls.Count
            If n = 0 Then
                c.Location = New Point(8, 16)
            Else
                Dim p = parent.Controls(n - 1)
                c.Location = If(p.Bottom + c.Height > 420, New Point(p.Right + 8, 16), New Point(p.Left, p.Bottom + 4))
            End If
            parent.Controls.Add(c)
            Return c
        End Function

        Friend Function Fill(Of T As Control)(c As T) As T
            c.Dock = DockStyle.Fill
            Return c
        End Function
    End Module

    ''' <summary>What the tool editors share: designer initialisation and the electric-run switch (kept only).</summary>
    Public MustInherit Class CogToolEditBase
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Property SuspendElectricRuns As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Picks a tool region with its combo mComboBox (in Controls(0)): 0 circle, 4 rotatable rectangle, 7 the whole image
    ''' (Nothing). The stand-in has no ellipse, polygon, plain rectangle or annulus regions: those choices fall back to the
    ''' region in force. A new region lies on the image's centre, at half its size, and can be dragged.
    ''' </summary>
    Public Class CogToolRegionEditV2
        Inherits UserControl
        Friend ReadOnly Combo As ComboBox
        Friend GetRegion As Func(Of CogShape), SetRegion As Action(Of CogShape), GetImage As Func(Of ICogImage)
        Private syncing As Boolean

        Public Sub New()
            Dim p = Fill(Kid(Of Panel)(Me, "pnlRegion"))
            Kid(Of Label)(p, "lblShape", "区域形状:")
            Combo = Kid(Of ComboBox)(p, "mComboBox")
            Combo.DropDownStyle = ComboBoxStyle.DropDownList
            Combo.Items.AddRange({"圆形", "椭圆形", "多边形", "矩形", "仿射矩形", "圆环段", "椭圆环段", "整个图像"})
            AddHandler Combo.SelectedIndexChanged, AddressOf Picked
        End Sub

        ''' <summary>Shows the region in force.</summary>
        Friend Sub Sync()
            Dim r = GetRegion()
            syncing = True
            Combo.SelectedIndex = If(TypeOf r Is CogCircle, 0, If(TypeOf r Is CogRectangleAffine, 4, If(r Is Nothing, 7, -1)))
            syncing = False
        End Sub

        Private Sub Picked(sender As Object, e As EventArgs)
            If syncing OrElse GetRegion Is Nothing Then Return
            Dim img = GetImage(), w = If(img Is Nothing, 200, img.Width), h = If(img Is Nothing, 200, img.Height)
            Select Case Combo.SelectedIndex
                Case 0 : SetRegion(New CogCircle With {.CenterX = w / 2, .CenterY = h / 2, .Radius = Math.Min(w, h) / 4, .Interactive = True, .GraphicDOFEnable = CogCircleDOFConstants.All})
                Case 4 : SetRegion(New CogRectangleAffine With {.CenterX = w / 2, .CenterY = h / 2, .SideXLength = w / 2, .SideYLength = h / 2, .Interactive = True, .GraphicDOFEnable = CogRectangleAffineDOFConstants.All})
                Case 7 : SetRegion(Nothing)
            End Select
            Sync()
        End Sub
    End Class

    ''' <summary>A button of a tool palette: Visible, Text, and Click (raised once the strip has made it the active tool).</summary>
    Public Interface ICogToolPaletteToolButton
        Property Visible As Boolean
        Property Text As String
        Event Click As EventHandler
    End Interface

    Friend Class CogToolPaletteToolButton
        Inherits ToolStripButton
        Implements ICogToolPaletteToolButton
        Private Event PaletteClick As EventHandler Implements ICogToolPaletteToolButton.Click

        Friend Sub New(text As String)
            MyBase.New(text)
        End Sub

        Private Property Shown As Boolean Implements ICogToolPaletteToolButton.Visible
            Get
                Return Available
            End Get
            Set(value As Boolean)
                Available = value
            End Set
        End Property
        Private Property Caption As String Implements ICogToolPaletteToolButton.Text
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            DirectCast(Owner, CogToolStrip).ActivateToolPaletteToolButton(Me)
            RaiseEvent PaletteClick(Me, e)
        End Sub
    End Class

    ''' <summary>A tool strip with a palette of tool buttons, one of them active (checked).</summary>
    Public Class CogToolStrip
        Inherits ToolStrip
        Public ReadOnly Property ToolPaletteToolButtons As New List(Of ICogToolPaletteToolButton)
        ''' <summary>The index of the button made active.</summary>
        Friend Event Activated(index As Integer)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub ActivateToolPaletteToolButton(button As ICogToolPaletteToolButton)
            For Each b As ToolStripButton In ToolPaletteToolButtons
                b.Checked = b Is button
            Next
            RaiseEvent Activated(ToolPaletteToolButtons.IndexOf(button))
        End Sub
    End Class

    ''' <summary>
    ''' Edits the mask of Image. MaskImage is a grey image of Image's size: 0 = don't care, any other value = care, Nothing =
    ''' all care (the pattern's convention). What the user marks becomes don't care: brush strokes (palette button 4; the
    ''' left mouse button paints a square of Items(3..6) = 4, 8, 16, 32 pixels) and every shape that the shape buttons
    ''' (0 rectangle, 1 rotatable rectangle, 2 ellipse) put on the display and that is still there when MaskImage is read.
    ''' Button 3 only selects and drags. Items(9) clears all marks; setting Image or MaskImage starts over.
    ''' Tree: Controls(0) pnlView > pnlFrame > the display (pre-order index 2), Controls(1) pnlInfo with 7 read-out labels
    ''' (3..10), Controls(2) the tool strip (11). The display's InteractiveGraphics(0) draws the mask; a shape button puts
    ''' its new shape at InteractiveGraphics(1).
    ''' </summary>
    Public Class CogImageMaskEditV2
        Inherits UserControl
        Private Const ShapeGroup As String = "MaskShape"
        Private ReadOnly disp As CogDisplay, strip As CogToolStrip, overlay As MaskOverlay, readOut As New List(Of Label)
        Private img As ICogImage, active As Integer = 4, brush As Integer = 4
        Friend Mask As Byte()

        Public Sub New()
            disp = Fill(Kid(Of CogDisplay)(Fill(Kid(Of Panel)(Fill(Kid(Of Panel)(Me, "pnlView")), "pnlFrame")), "cogDisplay"))
            Dim info = Kid(Of Panel)(Me, "pnlInfo")
            info.Dock = DockStyle.Bottom
            info.Height = 22
            For Each t In {"X:", "", "Y:", "", "灰度:", "", ""}
                Dim l = Kid(Of Label)(info, "lblInfo" & readOut.Count, t)
                l.Location = New Point(60 * readOut.Count, 4)
                l.AutoSize = True
                readOut.Add(l)
            Next
            strip = Kid(Of CogToolStrip)(Me, "cogToolStrip")
            strip.Items.AddRange({New ToolStripLabel("掩膜"), New ToolStripSeparator, New ToolStripLabel("画笔:")})
            For Each s In {4, 8, 16, 32}
                strip.Items.Add(s & "", Nothing, Sub() brush = s)
            Next
            strip.Items.AddRange({New ToolStripSeparator, New ToolStripLabel("标记:")})
            strip.Items.Add("全部清除", Nothing, Sub() ClearMarks())
            For Each t In {"矩形", "旋转矩形", "椭圆", "指针", "画笔"}
                Dim b As New CogToolPaletteToolButton(t)
                strip.Items.Add(b)
                strip.ToolPaletteToolButtons.Add(b)
            Next
            AddHandler strip.Activated, AddressOf Activate
            overlay = New MaskOverlay(Me)
            disp.InteractiveGraphics.Add(overlay, "Mask", False)
            AddHandler disp.MouseDown, AddressOf MouseOnDisplay
            AddHandler disp.MouseMove, AddressOf MouseOnDisplay
        End Sub

        Public Property Image As ICogImage
            Get
                Return img
            End Get
            Set(value As ICogImage)
                img = value
                disp.Image = value
                ClearMarks()
            End Set
        End Property

        Public Property MaskImage As CogImage8Grey
            Get
                If img Is Nothing Then Return Nothing
                Dim m = DirectCast(Mask.Clone(), Byte())
                Dim shapes = disp.InteractiveGraphics.Items.Where(Function(s, k) disp.InteractiveGraphics.Groups(k) = ShapeGroup).ToList()
                If shapes.Count > 0 Then
                    Using b As New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb), g = Graphics.FromImage(b)
                        g.Clear(Color.Transparent)
                        g.PixelOffsetMode = PixelOffsetMode.Half
                        For Each s In shapes
                            g.FillPolygon(Brushes.Black, s.ScreenOutline(DirectCast(img.GetTransform("#", s.SelectedSpaceName), CogTransform2DLinear)))
                        Next
                        Dim px(m.Length - 1) As Integer
                        Dim d = b.LockBits(New Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
                        Marshal.Copy(d.Scan0, px, 0, px.Length)
                        b.UnlockBits(d)
                        For k = 0 To m.Length - 1
                            If px(k) <> 0 Then m(k) = 0
                        Next
                    End Using
                End If
                Return If(m.All(Function(v) v <> 0), Nothing, New CogImage8Grey(img.Width, img.Height, m))
            End Get
            Set(value As CogImage8Grey)
                ClearMarks()
                If value IsNot Nothing AndAlso img IsNot Nothing AndAlso value.Width = img.Width AndAlso value.Height = img.Height Then Mask = DirectCast(value.Grey().Clone(), Byte())
            End Set
        End Property

        ''' <summary>All care, no shapes.</summary>
        Private Sub ClearMarks()
            Mask = If(img Is Nothing, Nothing, Enumerable.Repeat(CByte(255), img.Width * img.Height).ToArray())
            disp.InteractiveGraphics.Remove(ShapeGroup)
            overlay.Touch()
        End Sub

        Private Sub Activate(index As Integer)
            active = index
            Dim w = If(img Is Nothing, 100, img.Width), h = If(img Is Nothing, 100, img.Height)
            Dim s As CogShape
            Select Case index
                Case 0
                    Dim r As New CogRectangle With {.GraphicDOFEnable = CogRectangleDOFConstants.All}
                    r.SetCenterWidthHeight(w / 2, h / 2, w / 4, h / 4)
                    s = r
                Case 1
                    s = New CogRectangleAffine With {.CenterX = w / 2, .CenterY = h / 2, .SideXLength = w / 4, .SideYLength = h / 4, .GraphicDOFEnable = CogRectangleAffineDOFConstants.All}
                Case 2
                    Dim el As New CogEllipse With {.GraphicDOFEnable = CogEllipseDOFConstants.All}
                    el.SetCenterXYRadiusXYRotation(w / 2, h / 2, w / 8, h / 8, 0)
                    s = el
                Case Else
                    Return
            End Select
            s.Interactive = True
            s.Color = CogColorConstants.Blue
            disp.InteractiveGraphics.Insert(1, s, ShapeGroup)
        End Sub

        ''' <summary>Shows the pixel under the mouse; with the brush, the left button paints it don't care.</summary>
        Private Sub MouseOnDisplay(sender As Object, e As MouseEventArgs)
            If img Is Nothing Then Return
            Dim x, y As Double
            disp.GetTransform("#", "*").MapPoint(e.X, e.Y, x, y)
            Dim i = CInt(Math.Floor(x)), j = CInt(Math.Floor(y)), w = img.Width
            Dim inside = i >= 0 AndAlso j >= 0 AndAlso i < w AndAlso j < img.Height
            readOut(1).Text = i
            readOut(3).Text = j
            readOut(5).Text = If(inside, DirectCast(img, CogImageBase).Grey()(j * w + i).ToString(), "")
            readOut(6).Text = If(inside, If(Mask(j * w + i) = 0, "不关心", "关心"), "")
            If active <> 4 OrElse e.Button <> MouseButtons.Left Then Return
            Dim i0 = CInt(Math.Floor(x - brush / 2)), j0 = CInt(Math.Floor(y - brush / 2))
            For v = Math.Max(j0, 0) To Math.Min(j0 + brush, img.Height) - 1
                For u = Math.Max(i0, 0) To Math.Min(i0 + brush, w) - 1
                    Mask(v * w + u) = 0
                Next
            Next
            overlay.Touch()
        End Sub
    End Class

    ''' <summary>Draws the don't-care pixels of a mask editor's mask in translucent red (it cannot be picked or moved).</summary>
    Friend Class MaskOverlay
        Inherits CogShape
        Private ReadOnly owner As CogImageMaskEditV2
        Private bmp As Bitmap

        Friend Sub New(owner As CogImageMaskEditV2)
            Me.owner = owner
            SelectedSpaceName = "#"
        End Sub

        Friend Sub Touch()
            bmp = Nothing
            Raise(SfColor)
        End Sub

        Friend Overrides Sub Draw(g As Graphics, toScreen As CogTransform2DLinear)
            Dim img = owner.Image
            If img Is Nothing OrElse owner.Mask Is Nothing Then Return
            If bmp Is Nothing Then
                Dim argb = owner.Mask.Select(Function(v) If(v = 0, &H80FF0000, 0)).ToArray()
                bmp = New Bitmap(img.Width, img.Height, PixelFormat.Format32bppArgb)
                Dim d = bmp.LockBits(New Rectangle(0, 0, img.Width, img.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                Marshal.Copy(argb, 0, d.Scan0, argb.Length)
                bmp.UnlockBits(d)
            End If
            Dim old = g.Transform
            g.Transform = toScreen.GdiMatrix()
            g.DrawImage(bmp, New RectangleF(0, 0, img.Width, img.Height))
            g.Transform = old
        End Sub

        Friend Overrides Sub MoveBy(dx As Double, dy As Double)
        End Sub
    End Class

End Namespace

Namespace Cognex.VisionPro.PMAlign

    ''' <summary>
    ''' Edits a CogPMAlignTool (Subject). Tree, which HC_PMA walks by index and name: Controls = lblControlState,
    ''' pnlMain > pnlTabs > tabMain (pages 0 train region and origin, 1 run parameters, 2 search region, 3 graphics,
    ''' 4 results, 5 train parameters), the ToolBar, sbrStatus. Wherever they are moved, the controls act on the Subject:
    ''' numbers, check boxes and combos read and write RunParams and the pattern's parameters, the region combos set
    ''' TrainRegion and SearchRegion, btnTrain trains, btnGrabTrainImage takes InputImage as the train image,
    ''' btnCenterOrigin puts the origin on the train region's centre, tbbRun runs, each run lists its results in
    ''' grdResults and PatternDisplay shows the trained pattern. Fields without a counterpart in the tool are kept only.
    ''' Angles are shown in degrees; the angle (scale) range off means the nominal 0 (1) only.
    ''' </summary>
    Public Class CogPMAlignEditV2
        Inherits CogToolEditBase

        Private tool As CogPMAlignTool, pulling As Boolean
        Private ReadOnly pulls As New List(Of Action)
        Private ReadOnly regTrain, regSearch As CogToolRegionEditV2
        Private ReadOnly patternDisp As CogDisplay, info As CogInfoBox, grid As DataGridView, lblNum, lblState As Label, status As StatusBar

        Public Sub New()
            lblState = Kid(Of Label)(Me, "lblControlState")
            Dim tabs = Fill(Kid(Of TabControl)(Fill(Kid(Of Panel)(Fill(Kid(Of Panel)(Me, "pnlMain")), "pnlTabs")), "tabMain"))
            Dim pg = {"训练区域与原点", "运行参数", "搜索区域", "图形", "结果", "训练参数"}.Select(Function(t) New TabPage(t)).ToArray()
            tabs.TabPages.AddRange(pg)
            Dim bar = Kid(Of ToolBar)(Me, "tbMain")
            For Each n In {"tbbElectric", "tbbLocalDisplay", "tbbFloatingDisplay", "tbbOpen", "tbbSep1", "tbbSave", "tbbSaveAs", "tbbReset", "tbbSep2", "tbbFloatingResults", "tbbSep3", "tbbModelMakerV2", "tbbToolTips", "tbbHelp", "tbbImageMaskEditor", "tbbRun"}
                bar.Buttons.Add(New ToolBarButton(If(n.StartsWith("tbbSep"), "", n.Substring(3))) With {.Name = n, .Style = If(n.StartsWith("tbbSep"), ToolBarButtonStyle.Separator, ToolBarButtonStyle.PushButton)})
            Next
            AddHandler bar.ButtonClick, Sub(s, e) If e.Button.Name = "tbbRun" AndAlso tool IsNot Nothing Then tool.Run()
            status = Kid(Of StatusBar)(Me, "sbrStatus")
            lblState.Bounds = New Rectangle(Width - 120, Height - 18, 100, 16)
            lblState.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

            regTrain = Kid(Of CogToolRegionEditV2)(Kid(Of GroupBox)(pg(0), "grpTrainRegion", "训练区域"), "ctrlToolRegionTrain")
            regTrain.GetRegion = Function() tool?.Pattern.TrainRegion
            regTrain.SetRegion = Sub(r) If tool IsNot Nothing Then tool.Pattern.TrainRegion = r
            regTrain.GetImage = Function() tool?.Pattern.TrainImage
            Btn(Kid(Of GroupBox)(pg(0), "grpOrigin", "原点"), "btnCenterOrigin", "中心原点", AddressOf CenterOrigin)

            Num(pg(1), "numNumberToFind", 1, 100, 0, Function() tool.RunParams.ApproximateNumberToFind, Sub(v) tool.RunParams.ApproximateNumberToFind = CInt(v))
            Num(pg(1), "numAcceptThreshold", 0, 1, 2, Function() tool.RunParams.AcceptThreshold, Sub(v) tool.RunParams.AcceptThreshold = v)
            Num(pg(1), "numTimeout", 0, 600000, 0, Function() tool.RunParams.Timeout, Sub(v) tool.RunParams.Timeout = v)
            Chk(pg(1), "chkeScoreUsingClutter", "杂乱计分")
            Chk(pg(1), "chkTimeoutEnabled", "超时有效", Function() tool.RunParams.TimeoutEnabled, Sub(v) tool.RunParams.TimeoutEnabled = v)
            Cbo(pg(1), "cboRunMode", Function() tool.RunParams.RunMode, Sub(i) tool.RunParams.RunMode = CType(i, CogPMAlignRunModeConstants))
            Cbo(pg(1), "cboRunAlg", Function() tool.RunParams.RunAlgorithm, Sub(i) tool.RunParams.RunAlgorithm = CType(i, CogPMAlignRunAlgorithmConstants))
            Dim zp = Kid(Of Panel)(pg(1), "pnlZoneParams")
            zp.Size = New Size(200, 240)
            Zone(zp, "Angle", "角度范围", 180 / Math.PI, 0, -180, 180, Function() tool.RunParams.ZoneAngle)
            Zone(zp, "Scale", "缩放范围", 1, 1, 0.1D, 10, Function() tool.RunParams.ZoneScale)

            regSearch = Kid(Of CogToolRegionEditV2)(pg(2), "ctrlToolRegionSearch")
            regSearch.GetRegion = Function() tool?.SearchRegion
            regSearch.SetRegion = Sub(r) If tool IsNot Nothing Then tool.SearchRegion = r
            regSearch.GetImage = Function() tool?.InputImage

            For Each grp In {({"grpResultGraphics", "chkShowResultOrigins", "chkShowCoordinateAxes", "chkShowResultRegions"}),
                             ({"grpTrainGraphics", "chkShowCoarseFeatures", "chkShowFineFeatures", "chkShowSearchImgMask", "chkShowTrainImgMask"}),
                             ({"grpRunGraphics", "chkShowMatchFeatures", "chkShowSearchRegion"})}
                Dim box = Kid(Of GroupBox)(pg(3), grp(0))
                For Each n In grp.Skip(1)
                    Chk(box, n, n.Substring(7))
                Next
            Next

            Dim res = Fill(Kid(Of Panel)(Fill(Kid(Of Panel)(pg(4), "pnlResults")), "grdPMAlignResults"))
            grid = Fill(Kid(Of DataGridView)(res, "grdResults"))
            grid.AllowUserToAddRows = False
            grid.ReadOnly = True
            For Each c In {"序号", "得分", "X", "Y", "角度"}
                grid.Columns.Add(c, c)
            Next
            lblNum = Kid(Of Label)(res, "lblNumResults")
            lblNum.Dock = DockStyle.Top

            Cbo(pg(5), "cboTrainAlg", Function() tool.Pattern.TrainAlgorithm, Sub(i) tool.Pattern.TrainAlgorithm = CType(i, CogPMAlignTrainAlgorithmConstants))
            Cbo(pg(5), "cboTrainMode", Function() tool.Pattern.TrainMode, Sub(i) tool.Pattern.TrainMode = CType(i, CogPMAlignTrainModeConstants))
            Btn(pg(5), "btnSavePattern", "保存模板", Sub() FileDo(New SaveFileDialog, Sub(p) CogSerializer.SaveObjectToFile(tool.Pattern, p, GetType(Runtime.Serialization.Formatters.Binary.BinaryFormatter), CogSerializationOptionsConstants.All)))
            Btn(pg(5), "btnLoadPattern", "加载模板", Sub() FileDo(New OpenFileDialog, Sub(p) tool.Pattern = DirectCast(CogSerializer.LoadObjectFromFile(p), CogPMAlignPattern)))
            Btn(pg(5), "btnTrain", "训练", AddressOf TrainPattern)
            Btn(pg(5), "btnGrabTrainImage", "抓取训练图像", Sub() tool.Pattern.TrainImage = tool.InputImage)
            Chk(pg(5), "chkIgnorePolarity", "忽略极性")
            Dim grain = Kid(Of GroupBox)(pg(5), "grpmeTrainGrainLimits", "粒度限制")
            grain.Height = 120
            Chk(grain, "chkAutoSelect", "自动选择")
            Num(grain, "numCoarseLimit", 1, 64, 0, Nothing, Nothing)
            Num(grain, "numFineLimit", 1, 64, 0, Nothing, Nothing)
            patternDisp = Kid(Of CogDisplay)(pg(5), "PatternDisplay")
            patternDisp.Bounds = New Rectangle(280, 16, 320, 240)
            info = Kid(Of CogInfoBox)(pg(5), "txtTrainInfo")
        End Sub

        Public Property Subject As CogPMAlignTool
            Get
                Return tool
            End Get
            Set(value As CogPMAlignTool)
                If tool IsNot Nothing Then
                    RemoveHandler tool.Ran, AddressOf ShowResults
                    RemoveHandler tool.Changed, AddressOf ToolChanged
                End If
                tool = value
                If tool Is Nothing Then Return
                AddHandler tool.Ran, AddressOf ShowResults
                AddHandler tool.Changed, AddressOf ToolChanged
                pulling = True
                pulls.ForEach(Sub(a) a())
                pulling = False
                ToolChanged(Nothing, Nothing)
                ShowResults(Nothing, Nothing)
            End Set
        End Property

        Private Function Live() As Boolean
            Return tool IsNot Nothing AndAlso Not pulling
        End Function

        Private Function Num(parent As Control, name As String, min As Decimal, max As Decimal, places As Integer, getV As Func(Of Double), setV As Action(Of Double)) As CogNumericUpDown
            Dim n = Kid(Of CogNumericUpDown)(parent, name)
            n.Minimum = min
            n.Maximum = max
            n.DecimalPlaces = places
            n.Increment = CDec(Math.Pow(10, -places))
            If getV IsNot Nothing Then
                pulls.Add(Sub() n.Value = Math.Min(max, Math.Max(min, CDec(getV()))))
                AddHandler n.ValueChanged, Sub() If Live() Then setV(n.Value)
            End If
            Return n
        End Function

        Private Sub Chk(parent As Control, name As String, text As String, Optional getV As Func(Of Boolean) = Nothing, Optional setV As Action(Of Boolean) = Nothing)
            Dim c = Kid(Of CheckBox)(parent, name, text)
            If getV Is Nothing Then Return
            pulls.Add(Sub() c.Checked = getV())
            AddHandler c.CheckedChanged, Sub() If Live() Then setV(c.Checked)
        End Sub

        ''' <summary>A combo of the values 0 to 3 of an enum that the stand-in keeps only.</summary>
        Private Sub Cbo(parent As Control, name As String, getV As Func(Of Integer), setV As Action(Of Integer))
            Dim c = Kid(Of ComboBox)(parent, name)
            c.DropDownStyle = ComboBoxStyle.DropDownList
            c.Items.AddRange({"0", "1", "2", "3"})
            pulls.Add(Sub() c.SelectedIndex = If(getV() >= 0 AndAlso getV() < 4, getV(), -1))
            AddHandler c.SelectedIndexChanged, Sub() If Live() AndAlso c.SelectedIndex >= 0 Then setV(c.SelectedIndex)
        End Sub

        Private Sub Btn(parent As Control, name As String, text As String, act As Action)
            Dim b = Kid(Of Button)(parent, name, text)
            AddHandler b.Click, Sub() If tool IsNot Nothing Then act()
        End Sub

        ''' <summary>btnKey switches the range on (numKeyLow/High, shown as value * unit) or off (only the nominal value).</summary>
        Private Sub Zone(panel As Control, key As String, text As String, unit As Double, nominal As Double, min As Decimal, max As Decimal, z As Func(Of CogPMAlignZone))
            Dim lo As CogNumericUpDown = Nothing, hi As CogNumericUpDown = Nothing
            Dim push = Sub()
                           z().Low = If(lo.Enabled, lo.Value / unit, nominal)
                           z().High = If(hi.Enabled, hi.Value / unit, nominal)
                       End Sub
            Btn(panel, "btn" & key, text, Sub()
                                               lo.Enabled = Not lo.Enabled
                                               hi.Enabled = lo.Enabled
                                               push()
                                           End Sub)
            lo = Num(panel, "num" & key & "Low", min, max, 2, Function() z().Low * unit, Sub(v) push())
            hi = Num(panel, "num" & key & "High", min, max, 2, Function() z().High * unit, Sub(v) push())
            pulls.Add(Sub()
                          lo.Enabled = z().Low <> z().High
                          hi.Enabled = lo.Enabled
                      End Sub)
        End Sub

        Private Sub FileDo(d As FileDialog, act As Action(Of String))
            Using d
                d.Filter = "模板 (*.vpp)|*.vpp"
                If d.ShowDialog(Me) = DialogResult.OK Then act(d.FileName)
            End Using
        End Sub

        Private Sub TrainPattern()
            Try
                tool.Pattern.Train()
                status.Text = "训练完成"
            Catch ex As Exception
                status.Text = ex.Message
            End Try
        End Sub

        ''' <summary>Puts the pattern origin on the centre of the train region (of the train image without one).</summary>
        Private Sub CenterOrigin()
            Dim p = tool.Pattern, img = p.TrainImage, r As Object = p.TrainRegion, x, y As Double
            If r IsNot Nothing Then
                x = r.CenterX
                y = r.CenterY
                If img IsNot Nothing Then img.GetTransform(img.SelectedSpaceName, r.SelectedSpaceName).MapPoint(x, y, x, y)
            ElseIf img IsNot Nothing Then
                img.GetTransform(img.SelectedSpaceName, "#").MapPoint(img.Width / 2, img.Height / 2, x, y)
            Else
                Return
            End If
            p.Origin.TranslationX = x
            p.Origin.TranslationY = y
        End Sub

        Private Sub ToolChanged(sender As Object, e As CogChangedEventArgs)
            regTrain.Sync()
            regSearch.Sync()
            Dim p = tool.Pattern
            patternDisp.Image = If(p.Trained, p.TrainImage, Nothing)
            patternDisp.Record = If(p.Trained, tool.CreateCurrentRecord(), Nothing)
            info.Text = If(p.Trained, "模板已训练", "模板没训练")
            lblState.Text = If(p.TrainImage Is Nothing, "无训练图像", info.Text)
        End Sub

        Private Sub ShowResults(sender As Object, e As EventArgs)
            grid.Rows.Clear()
            Dim rs = tool.Results
            For i = 0 To If(rs Is Nothing, 0, rs.Count) - 1
                Dim q = rs(i).GetPose()
                grid.Rows.Add(i, rs(i).Score.ToString("0.000"), q.TranslationX.ToString("0.000"), q.TranslationY.ToString("0.000"), CogMisc.RadToDeg(q.Rotation).ToString("0.000"))
            Next
            lblNum.Text = grid.Rows.Count & " 个结果"
            status.Text = tool.RunStatus.Message
        End Sub
    End Class

End Namespace

Namespace Cognex.VisionPro.CalibFix

    ''' <summary>Checkerboard calibration tool: only shown in its editor, nothing is computed from it here.</summary>
    <Serializable>
    Public Class CogCalibCheckerboardTool
    End Class

    ''' <summary>Holds its Subject (the stand-in offers no checkerboard parameters to edit).</summary>
    Public Class CogCalibCheckerboardEditV2
        Inherits CogToolEditBase
        Public Property Subject As CogCalibCheckerboardTool
    End Class

End Namespace

Namespace Cognex.VisionPro.Implementation

    ''' <summary>The editors' number field.</summary>
    Public Class CogNumericUpDown
        Inherits NumericUpDown
    End Class

End Namespace

Namespace Cognex.VisionPro.Internal

    ''' <summary>The editors' read-only text field.</summary>
    Public Class CogInfoBox
        Inherits TextBox
        Public Sub New()
            [ReadOnly] = True
        End Sub
    End Class

End Namespace
