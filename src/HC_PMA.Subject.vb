' Binds a CogPMAlignTool to this control's train and input displays and keeps them in step with
' the tool. Subject stores the tool and its pattern in WithEvents fields, which hooks their event
' handlers. It then shows the images and records and runs the tool. Ran redraws the last-run
' record, the centre crosshair and the search region. Changed refreshes whichever of the input
' image or the pattern has its HasChanged flag set. Load builds the measuring-line helpers that
' SetMeasureEOF_K later writes to, so that method belongs after Load.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Partial Public Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    Public Property HC_IsEnglish() As Boolean
        Get
            Return IsShowEnglish
        End Get
        Set(ByVal value As Boolean)
            IsShowEnglish = value
        End Set
    End Property
    Public WithEvents btnTrainIn As System.Windows.Forms.Button
    Public WithEvents mComboBoxTrainFiel As System.Windows.Forms.ComboBox
    Public WithEvents ComboBoxRegionSearch As System.Windows.Forms.ComboBox

    Public Sub SetMeasureEOF_K(ByVal EOF_K_Value As Double)
        ' The same value goes to both helpers and is kept in EOF_K_ValueInside. IsSetDOF records
        ' that it was given, and only then is the measure checkbox enabled here.
        DisplayMeasureTrain.CameraDOFKMark_Inside = EOF_K_Value
        DisplayMeasureInput.CameraDOFKMark_Inside = EOF_K_Value
        EOF_K_ValueInside = EOF_K_Value
        IsSetDOF = True
        cbMeasure.Enabled = True
    End Sub
    Public Sub Subject(ByRef PMA_Tool As CogPMAlignTool)
        ' A null tool leaves the previously bound tool and displays untouched.
        If PMA_Tool Is Nothing Then Exit Sub
        ' Assigning the WithEvents field attaches the Ran and Changed handlers below to this tool.
        PMA_ToolInside = PMA_Tool
        PMA_Inside.Subject = PMA_ToolInside
        ' TrainOriginIn is the pattern's origin at binding time. Later edits to the pattern do not
        ' update it here.
        TrainOriginIn = PMA_ToolInside.Pattern.Origin
        CogPMAlignPattern_Object = PMA_ToolInside.Pattern

        pnelMoveRecordBt.Visible = False
        ' Called directly because assigning CogPMAlignPattern_Object does not raise Changed.
        ' Without it, the region fields would stay unset until the pattern first changes.
        SetCogPMAlignPattern(CogPMAlignPattern_Object)
        Me.CogRecordDisplayInput.Image = PMA_ToolInside.InputImage
        Dim record As ICogRecord = PMA_ToolInside.CreateLastRunRecord
        Me.CogRecordDisplayInput.Record = record
        '自动适应图窗了
        If (Me.chebAutoImage.Checked = True) Then
            Me.CogRecordDisplayInput.Fit()
        End If

        Me.CogDisplayTrain.Image = PMA_ToolInside.Pattern.TrainImage
        ' A current record is built only when a train image exists. Otherwise the train display
        ' just receives Nothing as its image.
        If (Not PMA_ToolInside.Pattern.TrainImage Is Nothing) Then
            record = PMA_ToolInside.CreateCurrentRecord
            Me.CogDisplayTrain.Record = record
            Me.CogDisplayTrain.Fit()
        End If
        ' Running at the end raises Ran, which replaces the input record set above and draws the
        ' crosshair and search region.
        PMA_ToolInside.Run()
    End Sub

    Public WithEvents CogPMAlignPattern_Object As CogPMAlignPattern
    ''' <summary>
    ''' Points the region field of the train region's shape at it (the other two become Nothing) and sets DrawTypeInside.
    ''' The pattern's Changed calls it again, so a region made by the region combo is joined too.
    ''' </summary>
    Private Sub SetCogPMAlignPattern(ByVal Pattern As CogPMAlignPattern)
        ' Each TryCast yields Nothing on a type mismatch, so at most one of the three fields is
        ' set. A plain CogRectangle sets its field but still maps DrawTypeInside to UnKnow.
        CogCircle_Object = TryCast(Pattern.TrainRegion, CogCircle)
        CogRectangle_Object = TryCast(Pattern.TrainRegion, CogRectangle)
        CogRectangleAffine_Object = TryCast(Pattern.TrainRegion, CogRectangleAffine)
        DrawTypeInside = If(CogCircle_Object IsNot Nothing, DrawTypeEnumInside.circle, If(CogRectangleAffine_Object IsNot Nothing, DrawTypeEnumInside.region, DrawTypeEnumInside.UnKnow))
    End Sub
    Private Sub CogPMAlignPattern_Object_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles CogPMAlignPattern_Object.Changed
        SetCogPMAlignPattern(CogPMAlignPattern_Object)
    End Sub
    Private Sub HC_PMA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the registry check fails, the control disposes itself and skips the helpers and
        ' context menus below.
        Dim IsRegEditeOk As Boolean = FXPLC.RegEditeT.ReadRegeditIsOk
        If IsRegEditeOk = False Then
            PMA_Inside = Nothing
            Me.Dispose()
            Exit Sub
        End If
        If Not PMA_Inside Is Nothing Then
            MovePMA_ToPanel(PMA_Inside)
            chkShowFineFeaturesIn.Checked = True
            Me.GroupBox3.BackColor = System.Drawing.Color.Gray
        End If

        ' The train and input displays each get a measuring-line helper sharing the cbMeasure
        ' checkbox, placed at that display's location and size.
        DisplayMeasureTrain = New DisplayMeaserLine(cbMeasure, CogDisplayTrain, CogDisplayTrain.Location, CogDisplayTrain.Size, 1, False)
        DisplayMeasureInput = New DisplayMeaserLine(cbMeasure, CogRecordDisplayInput, CogRecordDisplayInput.Location, CogRecordDisplayInput.Size, 1, False)

        ' The menus are held only in locals. The second argument is False for the train display
        ' and True for the input display.
        Dim CogDisplayTrain_ContextMenuStrip As New DisplayContrlSub.CogDisplay_ContextMenuStrip(CogDisplayTrain, False)
        Dim CogRecordDisplayInput_ContextMenuStrip = New DisplayContrlSub.CogDisplay_ContextMenuStrip(CogRecordDisplayInput, True)
    End Sub

    Private Sub DrawCross(ByRef CogDisplayT As CogRecordDisplay, ByRef CrossType As CogPointMarker)

        ' Any exception, such as a failed transform, is swallowed, and no crosshair is drawn.
        Try
            If CogDisplayT.Image Is Nothing Then Exit Sub
            ' Because the marker is passed ByRef, the caller's field is replaced with a new marker
            ' on every call.
            CrossType = New CogPointMarker
            CrossType.SizeInScreenPixels = 605

            Dim CenterX As Double
            Dim CenterY As Double
            ' The image centre is mapped from the image's selected space into the display's root
            ' space. For example, a 640×480 image maps pixel (320, 240).
            CogDisplayT.GetTransform(CogDisplayT.Image.SelectedSpaceName, CogDisplayT.UserPixelTree.RootName).MapPoint(CogDisplayT.Image.Width / 2, CogDisplayT.Image.Height / 2, CenterX, CenterY)
            CrossType.X = CenterX
            CrossType.Y = CenterY
            ' The marker of the previous call is removed, so the display holds one crosshair.
            CogRecordDisplay_DeleteText(CogDisplayT, "CrossDisplay")
            CogDisplayT.StaticGraphics.Add(CrossType, "CrossDisplay")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PMA_ToolInside_Ran(ByVal sender As Object, ByVal e As System.EventArgs) Handles PMA_ToolInside.Ran

        If (Not Me.chkShowMatchFeaturesIn Is Nothing) Then
            ' Checking this box on every run means match features stay visible after each run.
            Me.chkShowMatchFeaturesIn.Checked = True
        End If
        Dim record As ICogRecord = PMA_ToolInside.CreateLastRunRecord
        Me.CogRecordDisplayInput.Record = record
        DrawCross(Me.CogRecordDisplayInput, Me.crossInPutImage)
        UpdateSearRegion()
    End Sub

    Private Sub PMA_Tool_Changed(ByVal sender As System.Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles PMA_ToolInside.Changed

        ' Changed fires for any tool change, so the HasChanged flags limit refreshes to real image
        ' or pattern changes. Clearing each flag stops the next Changed from repeating the
        ' refresh.
        If (Not PMA_ToolInside.InputImage Is Nothing) Then
            If PMA_ToolInside.InputImage.HasChanged = True Then
                PMA_ToolInside.InputImage.HasChanged = False
                Me.CogRecordDisplayInput.Image = PMA_ToolInside.InputImage
                '自动适应图窗了
                If (Me.chebAutoImage.Checked = True) Then
                    Me.CogRecordDisplayInput.Fit()
                End If
                ' An empty record clears results that belong to the previous image until the next
                ' run draws new ones.
                Dim EmptyRecord As New Cognex.VisionPro.Implementation.CogRecord
                Me.CogRecordDisplayInput.Record = EmptyRecord
            End If
        End If

        If PMA_ToolInside.Pattern.HasChanged = True Then
            PMA_ToolInside.Pattern.HasChanged = False
            Me.CogDisplayTrain.Image = PMA_ToolInside.Pattern.TrainImage
            ' One flag is ORed into CurrentRecordEnable and another is masked out before the train
            ' record is built, so that record follows this setting.
            PMA_ToolInside.CurrentRecordEnable = PMA_ToolInside.CurrentRecordEnable Or CType(4, CogPMAlignCurrentRecordConstants)
            PMA_ToolInside.CurrentRecordEnable = PMA_ToolInside.CurrentRecordEnable And (Not CType(131072, CogPMAlignCurrentRecordConstants))
            Dim record As ICogRecord = PMA_ToolInside.CreateCurrentRecord
            Me.CogDisplayTrain.Record = record
        End If
        ' The crosshair and search region are redrawn on every Changed, even when neither flag was
        ' set.
        DrawCross(Me.CogDisplayTrain, CrossTrain)
        UpdateSearRegion()
    End Sub

    Public Sub UpdateSearRegion()
        If Not PMA_ToolInside.SearchRegion Is Nothing Then
            ' FindItem returns -1 when no graphic carries the "SearchRegion" name.
            Dim tempint As Integer = Me.CogRecordDisplayInput.InteractiveGraphics.FindItem("SearchRegion", CType(1, Cognex.VisionPro.Display.CogDisplayZOrderConstants))
            If tempint = -1 Then
                Me.CogRecordDisplayInput.InteractiveGraphics.Add(PMA_ToolInside.SearchRegion, "SearchRegion", True)
            Else
                ' Removing before adding keeps exactly one "SearchRegion" item, bound to the
                ' tool's current region object.
                Me.CogRecordDisplayInput.InteractiveGraphics.Remove("SearchRegion")
                Me.CogRecordDisplayInput.InteractiveGraphics.Add(PMA_ToolInside.SearchRegion, "SearchRegion", True)
            End If

            Try
                ' Late binding through Object lets any region shape take these settings. A shape
                ' that lacks one of the members throws, and the exception is ignored, leaving the
                ' remaining settings unapplied.
                With CType(PMA_ToolInside.SearchRegion, Object)
                    .Color = CogColorConstants.Green
                    .DragColor = CogColorConstants.Green
                    .LineWidthInScreenPixels = 2
                    .TipText = "拖动当前可以修改搜索范围"
                    .SelectedColor = CogColorConstants.Green
                    .Selected = False
                End With
            Catch ex As Exception
            End Try
        Else
            ' With no search region, any leftover graphic is removed so the display matches the
            ' tool.
            Dim tempint As Integer = Me.CogRecordDisplayInput.InteractiveGraphics.FindItem("SearchRegion", CType(1, Cognex.VisionPro.Display.CogDisplayZOrderConstants))
            If tempint = -1 Then
            Else
                Me.CogRecordDisplayInput.InteractiveGraphics.Remove("SearchRegion")
            End If

        End If
    End Sub

    Public Function GetContrlFromPMA(ByVal ContrlName As String, ByVal Controls As System.Windows.Forms.Control.ControlCollection) As System.Windows.Forms.Control
        ' Only direct children are searched, and the first name match wins. Callers must handle
        ' Nothing, which comes after a message box.
        For Each item As System.Windows.Forms.Control In Controls
            If item.Name = ContrlName Then
                Return item
            End If
        Next
        MessageBox.Show("在PMA中未找到名为：" & ContrlName & "的控件！")
        Return Nothing
    End Function

    Public Function GetContrlFromToolBar(ByVal ContrlName As String, ByVal ToolBarControls As System.Windows.Forms.ToolBar.ToolBarButtonCollection) As System.Windows.Forms.ToolBarButton
        ' Buttons are matched by Name in collection order. A missing name shows a message and
        ' returns Nothing.
        For Each item As System.Windows.Forms.ToolBarButton In ToolBarControls
            If item.Name = ContrlName Then
                Return item
            End If
        Next
        MessageBox.Show("在ToolBar中未找到名为：" & ContrlName & "的控件！")
        Return Nothing
    End Function
    ''' <summary>
    ''' 定位控件
    ''' </summary>
    Public Sub SetSameLayout(ByVal PMA_Contrl As System.Windows.Forms.Control, ByVal LayouContrl As System.Windows.Forms.Control, Optional ByVal IsUpdatText As Boolean = True, Optional ByVal IsUpdatSize As Boolean = True, Optional ByVal IsBackColor As Boolean = False)
        ' Location and font are always copied, while size, text and back colour depend on the
        ' flags. The layout control is hidden and the moved control is put in its place, on top.
        PMA_Contrl.Location = LayouContrl.Location
        If IsUpdatSize Then
            PMA_Contrl.Size = LayouContrl.Size
        End If
        If IsUpdatText Then
            PMA_Contrl.Text = LayouContrl.Text
        End If
        If IsBackColor Then
            PMA_Contrl.BackColor = LayouContrl.BackColor
        End If

        PMA_Contrl.Visible = True
        PMA_Contrl.Font = LayouContrl.Font


        LayouContrl.Visible = False
        ' Adding to the layout control's parent removes the control from any previous parent's
        ' collection.
        LayouContrl.Parent.Controls.Add(PMA_Contrl)
        PMA_Contrl.BringToFront()
    End Sub

End Class
