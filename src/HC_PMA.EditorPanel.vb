' Turns a VisionPro CogPMAlignEditV2 editor into parts of this custom panel. MovePMA_ToPanel walks
' the editor's child controls by fixed index and fetches each wanted control by name with
' GetContrlFromPMA. It stores that control in a field ending in In and passes it to SetSameLayout
' with the matching control of this panel, and it also strips most buttons from the editor's
' toolbar. Because those fields are WithEvents, assigning them moves the Handles clauses below
' onto the editor's own controls, so MovePMA_ToPanel has to run before those handlers, the angle
' combo or the timer can do any work. The other handlers act on PMA_ToolInside: they retrain, move
' the pattern origin and build train-region graphics from a separate tool for the mask form. They
' also raise HC_TrainBtnClick, HC_TrainOriginChanged and the parameter events to the host form,
' while Timer1 polls the moved controls to switch overlay panels and the train button's label.
Imports System.Drawing.Drawing2D
Imports Cognex.VisionPro.QuickBuild
Imports Cognex.VisionPro
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.PMAlign

Partial Public Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Editor whose toolbar MovePMA_ToPanel prunes and restyles, and whose Subject Timer1 reads to
    ''' show whether the pattern is trained; Timer1 tolerates this field or its Subject being
    ''' Nothing.
    ''' </summary>
    Public WithEvents PMA_Inside As New Cognex.VisionPro.PMAlign.CogPMAlignEditV2
    ''' <summary>
    ''' Tool that the handlers below configure, run or retrain and pass to the host with each raised
    ''' event; some handlers show a message and stop when it is Nothing, others use it directly.
    ''' </summary>
    Public WithEvents PMA_ToolInside As New Cognex.VisionPro.PMAlign.CogPMAlignTool
    ''' <summary>
    ''' Replaced in MovePMA_ToPanel by the editor's own grab button; because the field is
    ''' WithEvents, that assignment detaches the Click handler below from the initial New Button and
    ''' attaches it to the editor's button.
    ''' </summary>
    Private WithEvents btnGrabTrainImageIn As New Button
    ''' <summary>
    ''' Same WithEvents rewiring for the coarse and fine feature checkboxes: once MovePMA_ToPanel
    ''' assigns the editor's checkboxes, their Click handlers below retrain the pattern, and
    ''' btnTrainIn_Click reads the coarse one's Checked state.
    ''' </summary>
    Private WithEvents chkShowCoarseFeaturesIn As New CheckBox
    Private WithEvents chkShowFineFeaturesIn As New CheckBox
    Private IsSetDOF As Boolean = False

    Private CrossTrain As Cognex.VisionPro.CogPointMarker = New Cognex.VisionPro.CogPointMarker '建立 CogPointMarker 
    Private crossInPutImage As Cognex.VisionPro.CogPointMarker = New Cognex.VisionPro.CogPointMarker '建立 CogPointMarker 
    ''' <summary>
    ''' Shape kinds numbered 0 to 3, with UnKnow = -1 kept apart from them as the not-chosen value.
    ''' </summary>
    Enum DrawTypeEnumInside
        circle = 0
        LineLib = 1
        nbscaleZ = 2
        region = 3
        UnKnow = -1
    End Enum
    ''' <summary>
    ''' No draw type is set at start.
    ''' </summary>
    Private DrawTypeInside As DrawTypeEnumInside = DrawTypeEnumInside.UnKnow

    Public HC_IsExChangAxisXY_Inside As Boolean = False
    Public HC_IsAxisXDirInventInside As Boolean = False
    Public HC_IsAxisYDirInventInside As Boolean = False

#Region "もは把随PMA訓翠到Panel"
    ''' <summary>
    ''' Needs an editor whose control tree has the layout assumed here:
    ''' Controls(1).Controls(0).Controls(0) holds the tab pages, and pages 5, 0, 1, 2, 4 and 3 are
    ''' visited in that order through the reused tpTrainTempContrl. An index past the end of a
    ''' ControlCollection throws ArgumentOutOfRangeException. The toolbar is taken from PMA_Inside,
    ''' not from PMA_in.
    ''' </summary>
    Public Sub MovePMA_ToPanel(ByVal PMA_in As Cognex.VisionPro.PMAlign.CogPMAlignEditV2)
        Dim tpTrainTempContrl As TabPage

        '=============================================================================
        '=============================================================================
        '=============================================================================
        'PMA訓翠
        '=============================================================================
        '=============================================================================
        '=============================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(5)

        Me.cboTrainAlgIn = CType(GetContrlFromPMA("cboTrainAlg", tpTrainTempContrl.Controls), ComboBox)
        SetSameLayout(cboTrainAlgIn, Me.cboTrainAlg, True, True, False)
        Me.cboTrainModeIn = CType(GetContrlFromPMA("cboTrainMode", tpTrainTempContrl.Controls), ComboBox)
        SetSameLayout(cboTrainModeIn, Me.cboTrainMode, True, True, False)
        Me.btnSavePatternIn = CType(GetContrlFromPMA("btnSavePattern", tpTrainTempContrl.Controls), Button)
        SetSameLayout(btnSavePatternIn, Me.btnSavePattern, True, True, False)
        Me.btnLoadPatternIn = CType(GetContrlFromPMA("btnLoadPattern", tpTrainTempContrl.Controls), Button)
        ' Only the load button gets the panel button's font copied here, before its layout call.
        Me.btnLoadPatternIn.Font = Me.btnLoadPattern.Font
        SetSameLayout(btnLoadPatternIn, Me.btnLoadPattern, True, True, False)
        Me.btnTrainIn = CType(GetContrlFromPMA("btnTrain", tpTrainTempContrl.Controls), Button)
        SetSameLayout(btnTrainIn, Me.btnTrain, True, True, False)
        Me.btnTrainIn.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnGrabTrainImageIn = CType(GetContrlFromPMA("btnGrabTrainImage", tpTrainTempContrl.Controls), Button)
        SetSameLayout(btnGrabTrainImageIn, Me.btnGrabTrainImage, True, True, False)
        Me.chkIgnorePolarityIn = CType(GetContrlFromPMA("chkIgnorePolarity", tpTrainTempContrl.Controls), CheckBox)
        SetSameLayout(chkIgnorePolarityIn, Me.chkIgnorePolarity, True, True, False)

        Dim tmpGropBox As GroupBox
        ' The auto-select checkbox and the coarse and fine limit fields are children of this group
        ' box, not of the page, so they are searched in the group's Controls.
        tmpGropBox = Me.GetContrlFromPMA("grpmeTrainGrainLimits", tpTrainTempContrl.Controls)
        Me.chkAutoSelectIn = CType(GetContrlFromPMA("chkAutoSelect", tmpGropBox.Controls), CheckBox)
        SetSameLayout(chkAutoSelectIn, Me.chkAutoSelect, True, True, False)

        Me.numCoarseLimitIn = CType(GetContrlFromPMA("numCoarseLimit", tmpGropBox.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numCoarseLimitIn, Me.numCoarseLimit, True, True, False)
        Me.numFineLimitIn = CType(GetContrlFromPMA("numFineLimit", tmpGropBox.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numFineLimitIn, Me.numFineLimit, True, True, False)

        Dim PatternTempDis As Cognex.VisionPro.Display.CogDisplay
        PatternTempDis = CType(GetContrlFromPMA("PatternDisplay", tpTrainTempContrl.Controls), Cognex.VisionPro.Display.CogDisplay)
        SetSameLayout(PatternTempDis, Me.PatternDisplay, True, True, False)
        ' Disabled, so the pattern display keeps painting but takes no mouse or keyboard input.
        PatternTempDis.Enabled = False
        ' The editor's train info box is laid out against txtPCPString, not against a control of
        ' the same name.
        Me.InfoBoxTemp = CType(GetContrlFromPMA("txtTrainInfo", tpTrainTempContrl.Controls), Cognex.VisionPro.Internal.CogInfoBox)
        SetSameLayout(InfoBoxTemp, Me.txtPCPString, True, True, False)

        ''=============================================================================================
        ''************  缟白转鳩中艇鼻欠現僅参尖憲圓徽圭
        ''=============================================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(0)
        Me.mComboBoxTrainFiel = CType(GetContrlFromPMA("mComboBox", tpTrainTempContrl.Controls(0).Controls(0).Controls(0).Controls), ComboBox)

        ' Only the item texts are overwritten, each at its own index, so every entry keeps its
        ' position; the list must already hold at least eight entries or the assignment throws
        ' ArgumentOutOfRangeException. IsShowEnglish chooses English or Chinese labels.
        If IsShowEnglish = True Then
            mComboBoxTrainFiel.Items(0) = "Circle"
            mComboBoxTrainFiel.Items(1) = "Ellipse"
            mComboBoxTrainFiel.Items(2) = "Polygon"
            mComboBoxTrainFiel.Items(3) = "Rectangle"
            mComboBoxTrainFiel.Items(4) = "RectangleAffine"
            mComboBoxTrainFiel.Items(5) = "CircularAnnulusSection"
            mComboBoxTrainFiel.Items(6) = "EllipticalAnnulusSection"
            mComboBoxTrainFiel.Items(7) = "AllPic"
        Else
            mComboBoxTrainFiel.Items(0) = "圆形"
            mComboBoxTrainFiel.Items(1) = "椭圆形"
            mComboBoxTrainFiel.Items(2) = "多边形"
            mComboBoxTrainFiel.Items(3) = "简易矩形"
            mComboBoxTrainFiel.Items(4) = "高级矩形"
            mComboBoxTrainFiel.Items(5) = "月亮形"
            mComboBoxTrainFiel.Items(6) = "高级月亮形"
            mComboBoxTrainFiel.Items(7) = "使用整个图像"
        End If
        SetSameLayout(mComboBoxTrainFiel, Me.mComboBox, True, True, False)

        ' MoveOrgToCenter_Click later triggers this editor button with PerformClick, so it has to
        ' be assigned here before that menu item is used.
        Me.btnCenterOriginIn = CType(GetContrlFromPMA("btnCenterOrigin", tpTrainTempContrl.Controls(1).Controls), Button)
        SetSameLayout(btnCenterOriginIn, Me.btnCenterOrigin, True, True, False)

        '=============================================================================
        '=============================================================================
        '=============================================================================
        'PMA识喇
        '=============================================================================
        '=============================================================================
        '=============================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(1)
        Me.numNumberToFindIn = CType(GetContrlFromPMA("numNumberToFind", tpTrainTempContrl.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numNumberToFindIn, Me.numNumberToFind, True, True, False)
        Me.numAcceptThresholdIn = CType(GetContrlFromPMA("numAcceptThreshold", tpTrainTempContrl.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numAcceptThresholdIn, Me.numAcceptThreshold, True, True, False)
        Me.numTimeoutIn = CType(GetContrlFromPMA("numTimeout", tpTrainTempContrl.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numTimeoutIn, Me.numTimeout, True, True, False)
        Me.chkeScoreUsingClutterIn = CType(GetContrlFromPMA("chkeScoreUsingClutter", tpTrainTempContrl.Controls), CheckBox)
        SetSameLayout(chkeScoreUsingClutterIn, Me.chkeScoreUsingClutter, True, True, False)
        Me.chkTimeoutEnabledIn = CType(GetContrlFromPMA("chkTimeoutEnabled", tpTrainTempContrl.Controls), CheckBox)
        SetSameLayout(chkTimeoutEnabledIn, Me.chkTimeoutEnabled, True, True, False)
        Me.cboRunModeIn = CType(GetContrlFromPMA("cboRunMode", tpTrainTempContrl.Controls), ComboBox)
        SetSameLayout(cboRunModeIn, Me.cboRunMode, True, True, False)
        Me.cboRunAlgIn = CType(GetContrlFromPMA("cboRunAlg", tpTrainTempContrl.Controls), ComboBox)
        SetSameLayout(cboRunAlgIn, Me.cboRunAlg, True, True, False)
        Dim pnlZoneParamsTemp As Panel
        pnlZoneParamsTemp = CType(GetContrlFromPMA("pnlZoneParams", tpTrainTempContrl.Controls), Panel)
        ' numAngleHighIn, numAngleLowIn and numScaleHighIn, fetched from this panel, are what
        ' Timer1 polls and ComboBox1 writes.
        Me.btnAngleIn = CType(GetContrlFromPMA("btnAngle", pnlZoneParamsTemp.Controls), Button)
        SetSameLayout(btnAngleIn, Me.btnAngle, True, True, False)
        '***************************
        Me.btnAngleIn.BackColor = System.Drawing.SystemColors.Control
        Me.btnAngleIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAngleIn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.numAngleHighIn = CType(GetContrlFromPMA("numAngleHigh", pnlZoneParamsTemp.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numAngleHighIn, Me.numAngleHigh, True, True, False)
        Me.numAngleLowIn = CType(GetContrlFromPMA("numAngleLow", pnlZoneParamsTemp.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numAngleLowIn, Me.numAngleLow, True, True, False)

        Me.btnScaleIn = CType(GetContrlFromPMA("btnScale", pnlZoneParamsTemp.Controls), Button)
        SetSameLayout(btnScaleIn, Me.btnScale, True, True, False)
        '*********************
        Me.btnScaleIn.BackColor = System.Drawing.SystemColors.Control
        Me.btnScaleIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScaleIn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.numScaleHighIn = CType(GetContrlFromPMA("numScaleHigh", pnlZoneParamsTemp.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numScaleHighIn, Me.numScaleHigh, True, True, False)
        Me.numScaleLowIn = CType(GetContrlFromPMA("numScaleLow", pnlZoneParamsTemp.Controls), Cognex.VisionPro.Implementation.CogNumericUpDown)
        SetSameLayout(numScaleLowIn, Me.numScaleLow, True, True, False)

        '=============================================================================
        '=============================================================================
        '=============================================================================
        'PMA季些俊
        '=============================================================================
        '=============================================================================
        '=============================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(2)
        Dim tmpCctrlToolRegion As Cognex.VisionPro.CogToolRegionEditV2
        tmpCctrlToolRegion = CType(GetContrlFromPMA("ctrlToolRegionSearch", tpTrainTempContrl.Controls), Cognex.VisionPro.CogToolRegionEditV2)

        Me.ComboBoxRegionSearch = CType(GetContrlFromPMA("mComboBox", tmpCctrlToolRegion.Controls(0).Controls), ComboBox)

        ' Same relabelling as the train region combo, with the same need for at least eight items.
        If IsShowEnglish = True Then
            ComboBoxRegionSearch.Items(0) = "Circle"
            ComboBoxRegionSearch.Items(1) = "Ellipse"
            ComboBoxRegionSearch.Items(2) = "Polygon"
            ComboBoxRegionSearch.Items(3) = "Rectangle"
            ComboBoxRegionSearch.Items(4) = "RectangleAffine"
            ComboBoxRegionSearch.Items(5) = "CircularAnnulusSection"
            ComboBoxRegionSearch.Items(6) = "EllipticalAnnulusSection"
            ComboBoxRegionSearch.Items(7) = "AllPic"
        Else
            ComboBoxRegionSearch.Items(0) = "圆形"
            ComboBoxRegionSearch.Items(1) = "椭圆形"
            ComboBoxRegionSearch.Items(2) = "多边形"
            ComboBoxRegionSearch.Items(3) = "简易矩形"
            ComboBoxRegionSearch.Items(4) = "高级矩形"
            ComboBoxRegionSearch.Items(5) = "月亮形"
            ComboBoxRegionSearch.Items(6) = "高级月亮形"
            ComboBoxRegionSearch.Items(7) = "使用整个图像"
        End If
        ' Paired with mComboBoxRegionSearch, the panel control that stands for the search shape
        ' combo.
        SetSameLayout(ComboBoxRegionSearch, mComboBoxRegionSearch, True, True, False)

        '=============================================================================
        '=============================================================================
        '=============================================================================
        '工具栏
        '=============================================================================
        '=============================================================================
        '=============================================================================
        Dim ToolBarPMA_Inside As ToolBar
        ' The toolbar is the third child of PMA_Inside. Each button named below is looked up with
        ' GetContrlFromToolBar and removed from Buttons. Of the names used, only tbbRun is not
        ' removed, and any button that is not named stays.
        ToolBarPMA_Inside = PMA_Inside.Controls(2)
        Dim tempToolBtn As ToolBarButton
        tempToolBtn = GetContrlFromToolBar("tbbElectric", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbLocalDisplay", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbFloatingDisplay", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbOpen", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbSep1", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbSave", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbSaveAs", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbReset", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbSep2", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbFloatingResults", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbSep3", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbModelMakerV2", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbToolTips", ToolBarPMA_Inside.Buttons)
        '不显示帮助
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)
        tempToolBtn = GetContrlFromToolBar("tbbHelp", ToolBarPMA_Inside.Buttons)
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)


        tempToolBtn = GetContrlFromToolBar("tbbImageMaskEditor", ToolBarPMA_Inside.Buttons)
        tempToolBtn.Text = "屏蔽特征绘图"
        tempToolBtn.Style = ToolBarButtonStyle.PushButton
        ToolBarPMA_Inside.Buttons.Remove(tempToolBtn)


        ' Undocked and auto-sized before the layout call, because a docked control gets its bounds
        ' from its parent's edge and ignores a new location; button text goes under the images.
        ToolBarPMA_Inside.AutoSize = True
        ToolBarPMA_Inside.Dock = DockStyle.None
        ToolBarPMA_Inside.TextAlign = ToolBarTextAlign.Underneath

        SetSameLayout(ToolBarPMA_Inside, ToolBarPMA, False, True, False)
        ' The run button stays and becomes a push button labelled for test runs, with a matching
        ' tooltip.
        tempToolBtn = GetContrlFromToolBar("tbbRun", ToolBarPMA_Inside.Buttons)
        tempToolBtn.Text = "测试运行 "
        tempToolBtn.Style = ToolBarButtonStyle.PushButton
        tempToolBtn.ToolTipText = "测试运行"
        '=============================================================================
        '=============================================================================
        '=============================================================================
        'Result
        '=============================================================================
        '=============================================================================
        '=============================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(4)
        Dim tempLabel As Label
        tempLabel = GetContrlFromPMA("lblNumResults", tpTrainTempContrl.Controls(0).Controls("grdPMAlignResults").Controls)
        tempLabel.Dock = DockStyle.None
        SetSameLayout(tempLabel, lblNumResults, False, True, False)

        Dim tempDataGrid As DataGridView
        tempDataGrid = GetContrlFromPMA("grdResults", tpTrainTempContrl.Controls(0).Controls("grdPMAlignResults").Controls)
        ' Undocked like the label, then given a smaller body font, a 4-pixel row header, its own
        ' header font, and rows that grow to fit every cell.
        tempDataGrid.Dock = DockStyle.None
        SetSameLayout(tempDataGrid, grdPMAlignResults, False, True, False)
        tempDataGrid.Font = New System.Drawing.Font("宋体", 9)
        tempDataGrid.RowHeadersWidth = 4
        tempDataGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("标楷体", 9)
        tempDataGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        '=============================================================================
        '=============================================================================
        '=============================================================================
        '显示选项
        '=============================================================================
        '=============================================================================
        '=============================================================================
        tpTrainTempContrl = PMA_in.Controls(1).Controls(0).Controls(0).Controls(3)
        Me.chkShowResultOriginsIn = CType(GetContrlFromPMA("chkShowResultOrigins", tpTrainTempContrl.Controls(0).Controls), CheckBox)
        SetSameLayout(chkShowResultOriginsIn, Me.chkShowResultOrigins, True, True, False)
        Me.chkShowCoordinateAxesIn = CType(GetContrlFromPMA("chkShowCoordinateAxes", tpTrainTempContrl.Controls(0).Controls), CheckBox)
        SetSameLayout(chkShowCoordinateAxesIn, Me.chkShowCoordinateAxes, True, True, False)
        Me.chkShowResultRegionsIn = CType(GetContrlFromPMA("chkShowResultRegions", tpTrainTempContrl.Controls(0).Controls), CheckBox)
        SetSameLayout(chkShowResultRegionsIn, Me.chkShowResultRegions, True, True, False)
        ' Assigning this WithEvents field hooks chkShowCoarseFeaturesIn_Click and its
        ' CheckStateChanged handler to the editor's checkbox; the fine-feature checkbox below is
        ' wired the same way.
        Me.chkShowCoarseFeaturesIn = CType(GetContrlFromPMA("chkShowCoarseFeatures", tpTrainTempContrl.Controls(1).Controls), CheckBox)
        SetSameLayout(chkShowCoarseFeaturesIn, Me.chkShowCoarseFeatures, True, True, False)
        Me.chkShowFineFeaturesIn = CType(GetContrlFromPMA("chkShowFineFeatures", tpTrainTempContrl.Controls(1).Controls), CheckBox)
        SetSameLayout(chkShowFineFeaturesIn, Me.chkShowFineFeatures, True, True, False)
        Me.chkShowSearchImgMaskIn = CType(GetContrlFromPMA("chkShowSearchImgMask", tpTrainTempContrl.Controls(1).Controls), CheckBox)
        SetSameLayout(chkShowSearchImgMaskIn, Me.chkShowSearchImgMask, True, True, False)
        Me.chkShowTrainImgMaskIn = CType(GetContrlFromPMA("chkShowTrainImgMask", tpTrainTempContrl.Controls(1).Controls), CheckBox)
        SetSameLayout(chkShowTrainImgMaskIn, Me.chkShowTrainImgMask, True, True, False)
        Me.chkShowMatchFeaturesIn = CType(GetContrlFromPMA("chkShowMatchFeatures", tpTrainTempContrl.Controls(2).Controls), CheckBox)
        SetSameLayout(chkShowMatchFeaturesIn, Me.chkShowMatchFeatures, True, True, False)
        Me.chkShowSearchRegionIn = CType(GetContrlFromPMA("chkShowSearchRegion", tpTrainTempContrl.Controls(2).Controls), CheckBox)
        SetSameLayout(chkShowSearchRegionIn, Me.chkShowSearchRegion, True, True, False)

        '================
        '显示状态栏 特征数量
        '================
        lblControlStateIn = GetContrlFromPMA("lblControlState", PMA_in.Controls)
        SetSameLayout(lblControlStateIn, Me.lblControlState, True, True, False)

        Dim StateBarTemp As StatusBar
        StateBarTemp = GetContrlFromPMA("sbrStatus", PMA_in.Controls)
        StateBarTemp.Dock = DockStyle.None
        SetSameLayout(StateBarTemp, Me.sbrStatus, False, True, False)
    End Sub
#End Region

#Region "原文件里不于的事件"

    ''' <summary>
    ''' Each display handler fits only its own display, leaving the other display's zoom as it is.
    ''' </summary>
    Private Sub FitTrainImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FitTrainImage.Click
        CogDisplayTrain.Fit(False) '"Zoom To Fit" menu handler
    End Sub

    Private Sub FitInputImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FitInputImage.Click
        CogRecordDisplayInput.Fit(False) '"Zoom To Fit" menu handler
    End Sub

    ''' <summary>
    ''' Handles the editor's grab button through the WithEvents field, so this refit of the train
    ''' display runs in addition to whatever the editor does for that click.
    ''' </summary>
    Private Sub btnGrabTrainImageIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabTrainImageIn.Click
        CogDisplayTrain.Fit(False) '"Zoom To Fit" menu handler
    End Sub

    ''' <summary>
    ''' Gets the trained pattern's result graphics from GetTrainRecord, which may be Nothing, and
    ''' gives them to FormTrainImageMask together with the live tool. The form is disposed once
    ''' InitionAndShowDialog returns, and the local reference is then cleared.
    ''' </summary>
    Public Sub SetTrainMask_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetTrainMask.Click
        System.GC.Collect()
        Dim TrainRecord As CogCompositeShape
        TrainRecord = GetTrainRecord()
        Dim FormTrainImageMaskTemp As FormTrainImageMask
        FormTrainImageMaskTemp = New FormTrainImageMask
        ''把训练的 绿色 矩形传过去
        FormTrainImageMaskTemp.tmpTrainRecord_insde = TrainRecord
        FormTrainImageMaskTemp.InitionAndShowDialog(Me.PMA_ToolInside)
        FormTrainImageMaskTemp.Dispose()
        TrainRecord = Nothing
    End Sub
    ''' <summary>
    ''' Finds the pattern in its own train image while keeping the search off PMA_ToolInside's run.
    ''' A new CogPMAlignTool is built from PMA_ToolInside, its input becomes the pattern's train
    ''' image and its search region that of PMA_ToolInside, and it is run. With at least one result
    ''' it returns the first result's graphics for the flag value passed below. With no result, or
    ''' Results Nothing, it returns Nothing, and the new tool is disposed on both paths.
    ''' </summary>
    Public Function GetTrainRecord() As Cognex.VisionPro.CogCompositeShape
        Dim tempPMATool As Cognex.VisionPro.PMAlign.CogPMAlignTool
        tempPMATool = New Cognex.VisionPro.PMAlign.CogPMAlignTool(Me.PMA_ToolInside)
        If tempPMATool Is Nothing Then
        Else
            tempPMATool.InputImage = tempPMATool.Pattern.TrainImage
            tempPMATool.SearchRegion = Me.PMA_ToolInside.SearchRegion
            tempPMATool.Run()
            If tempPMATool.Results Is Nothing Then
            Else
                If tempPMATool.Results.Count >= 1 Then
                    Dim TrainRecord As CogCompositeShape
                    ' The graphics stay interactive, but GraphicDOFEnable is None, so the user can
                    ' select the shape but cannot drag or resize it.
                    TrainRecord = tempPMATool.Results(0).CreateResultGraphics(CType(114, CogPMAlignResultGraphicConstants))
                    TrainRecord.Interactive = True
                    TrainRecord.GraphicDOFEnable = CogCompositeShapeDOFConstants.None
                    tempPMATool.Dispose()
                    tempPMATool = Nothing
                    System.GC.Collect()
                    System.GC.Collect()
                    Return TrainRecord
                End If
            End If
            tempPMATool.Dispose()
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' 用新图重新训练模板, step 1: the input image becomes the train image and the origin moves to where the current
    ''' pattern is found in it (the first result). Steps 2 (mask, SetTrainMask) and 3 (train) follow.
    ''' </summary>
    Private Sub btTrainAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTrainAgain.Click
        ' Runs the live tool on its current InputImage; if nothing is found the guard stops, and
        ' the train image and origin stay unchanged. Example: a first result at translation
        ' (120.5, 80.0) with rotation 0.1 moves the origin to exactly those three values for the
        ' new train image. The pose's scale and skew are not copied, and Train is not called here.
        Me.PMA_ToolInside.Run()
        If Me.PMA_ToolInside.Results Is Nothing OrElse Me.PMA_ToolInside.Results.Count = 0 Then
            MessageBox.Show("新图片中没有找到模板，不能设置新原点！")
            Exit Sub
        End If
        Dim Pose As CogTransform2DLinear = Me.PMA_ToolInside.Results(0).GetPose
        Me.PMA_ToolInside.Pattern.TrainImage = Me.PMA_ToolInside.InputImage
        Me.PMA_ToolInside.Pattern.Origin.TranslationX = Pose.TranslationX
        Me.PMA_ToolInside.Pattern.Origin.TranslationY = Pose.TranslationY
        Me.PMA_ToolInside.Pattern.Origin.Rotation = Pose.Rotation
    End Sub
    Private Sub butShowPMAForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShowPMAForm.Click
        ''显示窗体
        If Me.PMA_ToolInside Is Nothing Then
            MessageBox.Show("请先加载视觉工具！")
        Else
            Dim NewPMAshow As New FormPMA
            NewPMAshow.InitionAndShowDialog(Me.PMA_ToolInside)
        End If
    End Sub

    Private Sub chkShowCoarseFeaturesIn_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCoarseFeaturesIn.CheckStateChanged

    End Sub

    Private Sub chkShowFineFeaturesIn_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowFineFeaturesIn.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Each click retrains the pattern when it has a train image; any exception from Train is
    ''' swallowed, so a pattern that cannot be trained gives no message.
    ''' </summary>
    Private Sub chkShowCoarseFeaturesIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCoarseFeaturesIn.Click
        If Not (Me.PMA_ToolInside.Pattern.TrainImage Is Nothing) Then
            If Not (Me.PMA_ToolInside.Pattern.TrainImage Is Nothing) Then
                Try
                    Me.PMA_ToolInside.Pattern.Train()
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same retraining as the coarse checkbox, done on each click of the fine-feature checkbox.
    ''' </summary>
    Private Sub chkShowFineFeaturesIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowFineFeaturesIn.Click
        If Not (Me.PMA_ToolInside.Pattern.TrainImage Is Nothing) Then
            Try
                Me.PMA_ToolInside.Pattern.Train()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first. Only on Yes does it click the editor's own centering button and
    ''' then set the origin rotation to 0, in that order, so the zero rotation comes after the
    ''' centering. A failure while setting the rotation is swallowed without a message.
    ''' </summary>
    Private Sub MoveOrgToCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveOrgToCenter.Click
        Dim MessageboxValue As DialogResult
        MessageboxValue = MessageBox.Show("注意：如果已经训练好后的模板，再点击移动原点" & _
                vbLf & _
            "中心，整个板就要重新调整偏位！" & vbLf & vbLf & "----你确定移动中心中吗？----", "重要提示", MessageBoxButtons.YesNo)
        If MessageboxValue = DialogResult.Yes Then

            Me.btnCenterOriginIn.PerformClick()
            '把角度也设置0度
            Try
                Me.PMA_ToolInside.Pattern.Origin.Rotation = 0
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Selecting index 0 raises SelectedIndexChanged, whose handler exits at once for index 0,
        ' so construction changes no angle limits.
        ComboBox1.SelectedIndex = 0
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Polls state instead of reacting to events, so panel visibility and the train button label
    ''' follow the editor within one tick. Until MovePMA_ToPanel has assigned numAngleHighIn, every
    ''' tick exits early, which also skips the trained check and the nbUpDown line at the end.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        '显示 角度
        If Me.numAngleHighIn Is Nothing = True Then
            Exit Sub
        Else
            ' A disabled angle-high field shows Panel1 on top and hides ComboBox1; an enabled one
            ' does the reverse. numScaleHighIn has no Nothing check of its own and relies on being
            ' assigned by the same MovePMA_ToPanel call as numAngleHighIn.
            If Me.numAngleHighIn.Enabled = False Then
                Panel1.Visible = True
                ComboBox1.Visible = False
                Panel1.BringToFront()
            Else
                Panel1.Visible = False
                ComboBox1.Visible = True
                ComboBox1.BringToFront()
            End If
            If Me.numScaleHighIn.Enabled = False Then
                PanelBZ1.Visible = True
                PanelBZ1.BringToFront()
            Else
                PanelBZ1.Visible = False
            End If
        End If
        '检测模板有没有训练
        If Me.PMA_Inside Is Nothing OrElse Me.PMA_Inside.Subject Is Nothing Then
        Else
            ' A trained pattern gets black text reading Trained or its Chinese label; otherwise
            ' the text is red and reads NoTrain or its Chinese label, depending on IsShowEnglish.
            If Me.PMA_Inside.Subject.Pattern.Trained = True Then
                btnTrainIn.ForeColor = System.Drawing.Color.Black
                If IsShowEnglish = True Then
                    btnTrainIn.Text = "Trained"
                Else
                    btnTrainIn.Text = "模板已训练"
                End If
            Else
                btnTrainIn.ForeColor = System.Drawing.Color.Red
                If IsShowEnglish = True Then
                    btnTrainIn.Text = "NoTrain"
                Else
                    btnTrainIn.Text = "模板没训练"
                End If
            End If
        End If
        '显示R
        nbUpDown.Visible = cbLimitR.Checked
    End Sub
    ''' <summary>
    ''' 常用角度: an entry ±N sets the angle range to -N..N degrees through the moved angle fields; the title entry does
    ''' nothing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Example: a selected item "±30" gives Mid(...,2) = "30", because Mid is 1-based and
        ' position 2 drops the sign. Val then returns 30, so numAngleHighIn becomes 30 and
        ' numAngleLowIn becomes -30. Index 0 or below, or no moved fields yet, changes nothing,
        ' and text that Val cannot read as a number gives 0 for both.
        If ComboBox1.SelectedIndex <= 0 OrElse Me.numAngleHighIn Is Nothing Then Exit Sub
        Me.numAngleHighIn.Value = Val(Mid(ComboBox1.SelectedItem, 2))
        ' Low is the negation of the value high holds after its assignment, not of the item text.
        Me.numAngleLowIn.Value = -Me.numAngleHighIn.Value
    End Sub
#Region "HC_TrainBtnClick"
    '==========训练选择按钮
    Public Sub btnTrainIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTrainIn.Click
        ' Only configures the tool; whatever handles HC_TrainBtnClick receives it after this fixed
        ' setup.
        If Me.PMA_ToolInside Is Nothing Then
            MessageBox.Show("请先选择操作那一种模板类型 后再操作！")
            Exit Sub
        End If
        ''请标准训练方式设定为粗糙 和精确 除非是人工，
        Me.SetNoSelect()
        ' CurrentRecordEnable gets one of two fixed constants depending on the editor's
        ' coarse-feature checkbox, so that checkbox must already have been assigned by
        ' MovePMA_ToPanel.
        If Me.chkShowCoarseFeaturesIn.Checked = False Then
            ''系统设定默认为 粗糙和精确
            Me.PMA_ToolInside.CurrentRecordEnable = CType(327791, Cognex.VisionPro.PMAlign.CogPMAlignCurrentRecordConstants)
        Else
            Me.PMA_ToolInside.CurrentRecordEnable = CType(327807, Cognex.VisionPro.PMAlign.CogPMAlignCurrentRecordConstants)
        End If

        ' These lines overwrite whatever the user chose in the moved train and run combos. They
        ' set fixed enum values for last-run record, train algorithm, train mode, run algorithm
        ' and run mode, plus an enabled timeout of 3000.
        Me.PMA_ToolInside.LastRunRecordEnable = CType(130, Cognex.VisionPro.PMAlign.CogPMAlignLastRunRecordConstants)
        Me.PMA_ToolInside.Pattern.TrainAlgorithm = CType(0, Cognex.VisionPro.PMAlign.CogPMAlignTrainAlgorithmConstants)
        Me.PMA_ToolInside.Pattern.TrainMode = CType(0, Cognex.VisionPro.PMAlign.CogPMAlignTrainModeConstants)
        Me.PMA_ToolInside.RunParams.RunAlgorithm = CType(2, Cognex.VisionPro.PMAlign.CogPMAlignRunAlgorithmConstants)
        Me.PMA_ToolInside.RunParams.RunMode = CType(0, Cognex.VisionPro.PMAlign.CogPMAlignRunModeConstants)
        Me.PMA_ToolInside.RunParams.TimeoutEnabled = True
        Me.PMA_ToolInside.RunParams.Timeout = 3000
        ' raise the train button clicked event
        ''把画面更新，再运行工具，不然有顂视叠面显示不到
        Application.DoEvents()

        ' The host gets the tool only after DoEvents, so pending repaint messages are processed
        ' first.
        RaiseEvent HC_TrainBtnClick(Me.PMA_ToolInside)
    End Sub
#End Region

#Region "HC_TrainOriginChanged"
    ' Event used to notify the host form when the training origin has changed.
    ''' <summary>
    ''' The origin change is forwarded to the host only when a tool is loaded. Otherwise the user
    ''' sees a message and the host is not told.
    ''' </summary>
    Private Sub TrainOriginIn_Changed(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogChangedEventArgs) Handles TrainOriginIn.Changed
        ' raise the train origin changed event
        If Me.PMA_ToolInside Is Nothing Then
            MessageBox.Show("请先选择操作那一种模板类型 后再操作！")
            Exit Sub
        End If
        RaiseEvent HC_TrainOriginChanged(Me.PMA_ToolInside)
    End Sub

#End Region

#Region "HC_SetDefaulPram_Click"
    ' The host sets (默认参数) or checks (参数检查) the tool's parameters, as with HC_TrainBtnClick.
    Private Sub btSetDefaulPram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSetDefaulPram.Click
        ' Neither parameter event checks PMA_ToolInside for Nothing, unlike the train and origin
        ' handlers, so their handlers can receive Nothing.
        RaiseEvent HC_SetDefaulPram_Click(Me.PMA_ToolInside)
    End Sub
    Private Sub btCheckDefaulPram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCheckDefaulPram.Click
        RaiseEvent HC_CheckDefaulPram_Click(Me.PMA_ToolInside)
    End Sub
#End Region



#End Region

End Class
