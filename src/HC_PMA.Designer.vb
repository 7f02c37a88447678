Partial Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HC_PMA))
        Me.mComboBoxRegionSearch = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblNumResults = New System.Windows.Forms.Label()
        Me.grdPMAlignResults = New FXPLC.PanelBZ()
        Me.GroupBox2 = New FXPLC.GroupBoxBZ()
        Me.chkShowSearchRegion = New System.Windows.Forms.CheckBox()
        Me.chkShowTrainImgMask = New System.Windows.Forms.CheckBox()
        Me.chkShowMatchFeatures = New System.Windows.Forms.CheckBox()
        Me.chkShowSearchImgMask = New System.Windows.Forms.CheckBox()
        Me.btnCenterOrigin = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.numAcceptThreshold = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkTimeoutEnabled = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.numTimeout = New System.Windows.Forms.NumericUpDown()
        Me.chkeScoreUsingClutter = New System.Windows.Forms.CheckBox()
        Me.btnAngle = New System.Windows.Forms.Button()
        Me.numAngleLow = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.numAngleHigh = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnTrain = New System.Windows.Forms.Button()
        Me.btnGrabTrainImage = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPCPString = New System.Windows.Forms.TextBox()
        Me.PatternDisplayGroupBox = New FXPLC.GroupBoxBZ()
        Me.PatternDisplay = New Cognex.VisionPro.Display.CogDisplay()
        Me.lblControlState = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.mComboBox = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.numScaleHigh = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelXF = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New FXPLC.GroupBoxBZ()
        Me.numFineLimit = New System.Windows.Forms.NumericUpDown()
        Me.numCoarseLimit = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAutoSelect = New System.Windows.Forms.CheckBox()
        Me.cboTrainAlg = New System.Windows.Forms.ComboBox()
        Me.cboTrainMode = New System.Windows.Forms.ComboBox()
        Me.chkIgnorePolarity = New System.Windows.Forms.CheckBox()
        Me.cboRunMode = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboRunAlg = New System.Windows.Forms.ComboBox()
        Me.numNumberToFind = New System.Windows.Forms.NumericUpDown()
        Me.btnScale = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.numScaleLow = New System.Windows.Forms.NumericUpDown()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ToolBarPMA = New System.Windows.Forms.ToolBar()
        Me.btnLoadPattern = New System.Windows.Forms.Button()
        Me.btnSavePattern = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btSetSearchWhere = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btCheckDefaulPram = New System.Windows.Forms.Button()
        Me.btSetDefaulPram = New System.Windows.Forms.Button()
        Me.Panel1 = New FXPLC.PanelBZ()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.PanelBZ1 = New FXPLC.PanelBZ()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btTrainAgain = New System.Windows.Forms.Button()
        Me.butShowPMAForm = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.MoveOrgToCenter = New System.Windows.Forms.Button()
        Me.chkShowFineFeatures = New System.Windows.Forms.CheckBox()
        Me.chkShowCoarseFeatures = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.SetTrainMask = New System.Windows.Forms.Button()
        Me.chkShowCoordinateAxes = New System.Windows.Forms.CheckBox()
        Me.chkShowResultOrigins = New System.Windows.Forms.CheckBox()
        Me.chkShowResultRegions = New System.Windows.Forms.CheckBox()
        Me.FitTrainImage = New System.Windows.Forms.Button()
        Me.FitInputImage = New System.Windows.Forms.Button()
        Me.GroupBox3 = New FXPLC.GroupBoxBZ()
        Me.btSetMatchWhere = New System.Windows.Forms.Button()
        Me.cbMeasure = New System.Windows.Forms.CheckBox()
        Me.CogDisplayTrain = New Cognex.VisionPro.CogRecordDisplay()
        Me.GroupBox4 = New FXPLC.GroupBoxBZ()
        Me.chebAutoImage = New System.Windows.Forms.CheckBox()
        Me.CogRecordDisplayInput = New Cognex.VisionPro.CogRecordDisplay()
        Me.sbrStatus = New FXPLC.PanelBZ()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnelMoveRecordBt = New System.Windows.Forms.Panel()
        Me.lbFindCircle = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.NupMoHu = New System.Windows.Forms.NumericUpDown()
        Me.nbUpDown = New System.Windows.Forms.NumericUpDown()
        Me.cbLimitR = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.rbInIs_Hei = New System.Windows.Forms.RadioButton()
        Me.rbInIs_Bai = New System.Windows.Forms.RadioButton()
        Me.btHide = New System.Windows.Forms.Button()
        Me.bt_BiggerUD = New System.Windows.Forms.Button()
        Me.btFindCenterFromCircle = New System.Windows.Forms.Button()
        Me.bt_SmallerUD = New System.Windows.Forms.Button()
        Me.bt_BiggerRL = New System.Windows.Forms.Button()
        Me.bt_SmallerLR = New System.Windows.Forms.Button()
        Me.rb100 = New System.Windows.Forms.RadioButton()
        Me.rb005 = New System.Windows.Forms.RadioButton()
        Me.rb001 = New System.Windows.Forms.RadioButton()
        Me.bt_DRL = New System.Windows.Forms.Button()
        Me.bt_DLR = New System.Windows.Forms.Button()
        Me.btDown = New System.Windows.Forms.Button()
        Me.btUp = New System.Windows.Forms.Button()
        Me.btRight = New System.Windows.Forms.Button()
        Me.btLeft = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btFindLine = New System.Windows.Forms.Button()
        Me.grdPMAlignResults.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numAcceptThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAngleLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAngleHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PatternDisplayGroupBox.SuspendLayout()
        CType(Me.PatternDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaleHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numFineLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCoarseLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNumberToFind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaleLow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelBZ1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.CogDisplayTrain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.CogRecordDisplayInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.pnelMoveRecordBt.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.NupMoHu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nbUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'mComboBoxRegionSearch
        '
        Me.mComboBoxRegionSearch.BackColor = System.Drawing.Color.Red
        Me.mComboBoxRegionSearch.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.mComboBoxRegionSearch.ForeColor = System.Drawing.Color.Red
        Me.mComboBoxRegionSearch.FormattingEnabled = True
        Me.mComboBoxRegionSearch.Location = New System.Drawing.Point(69, 11)
        Me.mComboBoxRegionSearch.Name = "mComboBoxRegionSearch"
        Me.mComboBoxRegionSearch.Size = New System.Drawing.Size(91, 20)
        Me.mComboBoxRegionSearch.TabIndex = 65
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label15.Location = New System.Drawing.Point(4, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 12)
        Me.Label15.TabIndex = 64
        Me.Label15.Text = "1、搜索区："
        '
        'lblNumResults
        '
        Me.lblNumResults.AutoSize = True
        Me.lblNumResults.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.lblNumResults.Location = New System.Drawing.Point(255, 383)
        Me.lblNumResults.Name = "lblNumResults"
        Me.lblNumResults.Size = New System.Drawing.Size(53, 12)
        Me.lblNumResults.TabIndex = 91
        Me.lblNumResults.Text = "1 个结果"
        '
        'grdPMAlignResults
        '
        Me.grdPMAlignResults.Controls.Add(Me.GroupBox2)
        Me.grdPMAlignResults.Location = New System.Drawing.Point(320, 381)
        Me.grdPMAlignResults.Name = "grdPMAlignResults"
        Me.grdPMAlignResults.Size = New System.Drawing.Size(644, 74)
        Me.grdPMAlignResults.TabIndex = 90
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowSearchRegion)
        Me.GroupBox2.Controls.Add(Me.chkShowTrainImgMask)
        Me.GroupBox2.Controls.Add(Me.chkShowMatchFeatures)
        Me.GroupBox2.Controls.Add(Me.chkShowSearchImgMask)
        Me.GroupBox2.Location = New System.Drawing.Point(49, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 58)
        Me.GroupBox2.TabIndex = 81
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "隐藏控件"
        Me.GroupBox2.Visible = False
        '
        'chkShowSearchRegion
        '
        Me.chkShowSearchRegion.AutoSize = True
        Me.chkShowSearchRegion.ForeColor = System.Drawing.Color.Red
        Me.chkShowSearchRegion.Location = New System.Drawing.Point(145, 37)
        Me.chkShowSearchRegion.Name = "chkShowSearchRegion"
        Me.chkShowSearchRegion.Size = New System.Drawing.Size(96, 16)
        Me.chkShowSearchRegion.TabIndex = 101
        Me.chkShowSearchRegion.Text = "显示搜索区域"
        Me.chkShowSearchRegion.UseVisualStyleBackColor = True
        '
        'chkShowTrainImgMask
        '
        Me.chkShowTrainImgMask.AutoSize = True
        Me.chkShowTrainImgMask.ForeColor = System.Drawing.Color.Red
        Me.chkShowTrainImgMask.Location = New System.Drawing.Point(6, 37)
        Me.chkShowTrainImgMask.Name = "chkShowTrainImgMask"
        Me.chkShowTrainImgMask.Size = New System.Drawing.Size(120, 16)
        Me.chkShowTrainImgMask.TabIndex = 101
        Me.chkShowTrainImgMask.Text = "显示训练图像掩模"
        Me.chkShowTrainImgMask.UseVisualStyleBackColor = True
        Me.chkShowTrainImgMask.Visible = False
        '
        'chkShowMatchFeatures
        '
        Me.chkShowMatchFeatures.AutoSize = True
        Me.chkShowMatchFeatures.ForeColor = System.Drawing.Color.Red
        Me.chkShowMatchFeatures.Location = New System.Drawing.Point(145, 17)
        Me.chkShowMatchFeatures.Name = "chkShowMatchFeatures"
        Me.chkShowMatchFeatures.Size = New System.Drawing.Size(96, 16)
        Me.chkShowMatchFeatures.TabIndex = 101
        Me.chkShowMatchFeatures.Text = "显示匹配特征"
        Me.chkShowMatchFeatures.UseVisualStyleBackColor = True
        Me.chkShowMatchFeatures.Visible = False
        '
        'chkShowSearchImgMask
        '
        Me.chkShowSearchImgMask.AutoSize = True
        Me.chkShowSearchImgMask.ForeColor = System.Drawing.Color.Red
        Me.chkShowSearchImgMask.Location = New System.Drawing.Point(6, 17)
        Me.chkShowSearchImgMask.Name = "chkShowSearchImgMask"
        Me.chkShowSearchImgMask.Size = New System.Drawing.Size(120, 16)
        Me.chkShowSearchImgMask.TabIndex = 101
        Me.chkShowSearchImgMask.Text = "显示搜索图像掩模"
        Me.chkShowSearchImgMask.UseVisualStyleBackColor = True
        Me.chkShowSearchImgMask.Visible = False
        '
        'btnCenterOrigin
        '
        Me.btnCenterOrigin.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.btnCenterOrigin.ForeColor = System.Drawing.Color.Red
        Me.btnCenterOrigin.Location = New System.Drawing.Point(7, 520)
        Me.btnCenterOrigin.Name = "btnCenterOrigin"
        Me.btnCenterOrigin.Size = New System.Drawing.Size(119, 20)
        Me.btnCenterOrigin.TabIndex = 33
        Me.btnCenterOrigin.Text = "移动训练原点到中心 [慎用]"
        Me.btnCenterOrigin.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label17.Location = New System.Drawing.Point(88, 89)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(17, 12)
        Me.Label17.TabIndex = 81
        Me.Label17.Text = "度"
        '
        'numAcceptThreshold
        '
        Me.numAcceptThreshold.BackColor = System.Drawing.Color.Red
        Me.numAcceptThreshold.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numAcceptThreshold.Location = New System.Drawing.Point(90, 37)
        Me.numAcceptThreshold.Name = "numAcceptThreshold"
        Me.numAcceptThreshold.Size = New System.Drawing.Size(99, 21)
        Me.numAcceptThreshold.TabIndex = 42
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label23.Location = New System.Drawing.Point(21, 216)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(149, 12)
        Me.Label23.TabIndex = 80
        Me.Label23.Text = "超时建议钩选，值为5000ms"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label11.Location = New System.Drawing.Point(4, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 12)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "2、接受得分值："
        '
        'chkTimeoutEnabled
        '
        Me.chkTimeoutEnabled.AutoSize = True
        Me.chkTimeoutEnabled.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.chkTimeoutEnabled.ForeColor = System.Drawing.Color.Red
        Me.chkTimeoutEnabled.Location = New System.Drawing.Point(23, 195)
        Me.chkTimeoutEnabled.Name = "chkTimeoutEnabled"
        Me.chkTimeoutEnabled.Size = New System.Drawing.Size(72, 16)
        Me.chkTimeoutEnabled.TabIndex = 47
        Me.chkTimeoutEnabled.Text = "超时有效"
        Me.chkTimeoutEnabled.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label14.Location = New System.Drawing.Point(192, 198)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "ms"
        '
        'numTimeout
        '
        Me.numTimeout.BackColor = System.Drawing.Color.Red
        Me.numTimeout.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numTimeout.Location = New System.Drawing.Point(137, 192)
        Me.numTimeout.Name = "numTimeout"
        Me.numTimeout.Size = New System.Drawing.Size(52, 21)
        Me.numTimeout.TabIndex = 44
        '
        'chkeScoreUsingClutter
        '
        Me.chkeScoreUsingClutter.AutoSize = True
        Me.chkeScoreUsingClutter.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.chkeScoreUsingClutter.ForeColor = System.Drawing.Color.Red
        Me.chkeScoreUsingClutter.Location = New System.Drawing.Point(10, 163)
        Me.chkeScoreUsingClutter.Name = "chkeScoreUsingClutter"
        Me.chkeScoreUsingClutter.Size = New System.Drawing.Size(108, 16)
        Me.chkeScoreUsingClutter.TabIndex = 46
        Me.chkeScoreUsingClutter.Text = "计分时考虑杂斑"
        Me.chkeScoreUsingClutter.UseVisualStyleBackColor = True
        '
        'btnAngle
        '
        Me.btnAngle.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.btnAngle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAngle.Location = New System.Drawing.Point(21, 60)
        Me.btnAngle.Name = "btnAngle"
        Me.btnAngle.Size = New System.Drawing.Size(125, 24)
        Me.btnAngle.TabIndex = 50
        Me.btnAngle.Text = "启用角度范围:"
        Me.btnAngle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAngle.UseVisualStyleBackColor = True
        '
        'numAngleLow
        '
        Me.numAngleLow.BackColor = System.Drawing.Color.Red
        Me.numAngleLow.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numAngleLow.Location = New System.Drawing.Point(28, 85)
        Me.numAngleLow.Name = "numAngleLow"
        Me.numAngleLow.Size = New System.Drawing.Size(61, 21)
        Me.numAngleLow.TabIndex = 52
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label18.Location = New System.Drawing.Point(107, 90)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(17, 12)
        Me.Label18.TabIndex = 55
        Me.Label18.Text = "～"
        '
        'numAngleHigh
        '
        Me.numAngleHigh.BackColor = System.Drawing.Color.Red
        Me.numAngleHigh.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numAngleHigh.Location = New System.Drawing.Point(125, 85)
        Me.numAngleHigh.Name = "numAngleHigh"
        Me.numAngleHigh.Size = New System.Drawing.Size(61, 21)
        Me.numAngleHigh.TabIndex = 56
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label19.Location = New System.Drawing.Point(187, 90)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(17, 12)
        Me.Label19.TabIndex = 57
        Me.Label19.Text = "度"
        '
        'btnTrain
        '
        Me.btnTrain.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnTrain.ForeColor = System.Drawing.Color.Red
        Me.btnTrain.Location = New System.Drawing.Point(132, 289)
        Me.btnTrain.Name = "btnTrain"
        Me.btnTrain.Size = New System.Drawing.Size(107, 30)
        Me.btnTrain.TabIndex = 6
        Me.btnTrain.Text = "模板没训练"
        Me.btnTrain.UseVisualStyleBackColor = True
        '
        'btnGrabTrainImage
        '
        Me.btnGrabTrainImage.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnGrabTrainImage.ForeColor = System.Drawing.Color.Red
        Me.btnGrabTrainImage.Location = New System.Drawing.Point(7, 290)
        Me.btnGrabTrainImage.Name = "btnGrabTrainImage"
        Me.btnGrabTrainImage.Size = New System.Drawing.Size(107, 30)
        Me.btnGrabTrainImage.TabIndex = 7
        Me.btnGrabTrainImage.Text = "获取训练图片"
        Me.btnGrabTrainImage.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(16, 368)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 12)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "训练提示信息："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPCPString
        '
        Me.txtPCPString.BackColor = System.Drawing.Color.Red
        Me.txtPCPString.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtPCPString.Location = New System.Drawing.Point(100, 362)
        Me.txtPCPString.Name = "txtPCPString"
        Me.txtPCPString.Size = New System.Drawing.Size(241, 21)
        Me.txtPCPString.TabIndex = 14
        '
        'PatternDisplayGroupBox
        '
        Me.PatternDisplayGroupBox.Controls.Add(Me.PatternDisplay)
        Me.PatternDisplayGroupBox.Controls.Add(Me.lblControlState)
        Me.PatternDisplayGroupBox.Controls.Add(Me.Label5)
        Me.PatternDisplayGroupBox.Enabled = False
        Me.PatternDisplayGroupBox.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.PatternDisplayGroupBox.Location = New System.Drawing.Point(0, -4)
        Me.PatternDisplayGroupBox.Name = "PatternDisplayGroupBox"
        Me.PatternDisplayGroupBox.Size = New System.Drawing.Size(135, 154)
        Me.PatternDisplayGroupBox.TabIndex = 24
        Me.PatternDisplayGroupBox.TabStop = False
        '
        'PatternDisplay
        '
        Me.PatternDisplay.ColorMapLowerClipColor = System.Drawing.Color.Black
        Me.PatternDisplay.ColorMapLowerRoiLimit = 0.0R
        Me.PatternDisplay.ColorMapPredefined = Cognex.VisionPro.Display.CogDisplayColorMapPredefinedConstants.None
        Me.PatternDisplay.ColorMapUpperClipColor = System.Drawing.Color.Black
        Me.PatternDisplay.ColorMapUpperRoiLimit = 1.0R
        Me.PatternDisplay.Location = New System.Drawing.Point(6, 31)
        Me.PatternDisplay.MouseWheelMode = Cognex.VisionPro.Display.CogDisplayMouseWheelModeConstants.Zoom1
        Me.PatternDisplay.MouseWheelSensitivity = 1.0R
        Me.PatternDisplay.Name = "PatternDisplay"
        Me.PatternDisplay.OcxState = CType(resources.GetObject("PatternDisplay.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PatternDisplay.Size = New System.Drawing.Size(124, 114)
        Me.PatternDisplay.TabIndex = 12
        '
        'lblControlState
        '
        Me.lblControlState.AutoSize = True
        Me.lblControlState.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblControlState.Location = New System.Drawing.Point(43, 157)
        Me.lblControlState.Name = "lblControlState"
        Me.lblControlState.Size = New System.Drawing.Size(93, 16)
        Me.lblControlState.TabIndex = 104
        Me.lblControlState.Text = "无训练图像"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 12)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "训练好的模板图片："
        '
        'mComboBox
        '
        Me.mComboBox.BackColor = System.Drawing.Color.Red
        Me.mComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.mComboBox.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.mComboBox.ForeColor = System.Drawing.Color.Red
        Me.mComboBox.FormattingEnabled = True
        Me.mComboBox.IntegralHeight = False
        Me.mComboBox.ItemHeight = 12
        Me.mComboBox.Location = New System.Drawing.Point(9, 323)
        Me.mComboBox.Name = "mComboBox"
        Me.mComboBox.Size = New System.Drawing.Size(105, 20)
        Me.mComboBox.TabIndex = 31
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label28.Location = New System.Drawing.Point(165, 139)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(11, 12)
        Me.Label28.TabIndex = 47
        Me.Label28.Text = "1"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label26.Location = New System.Drawing.Point(165, 110)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 12)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "搜索图像"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label27.Location = New System.Drawing.Point(165, 87)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 12)
        Me.Label27.TabIndex = 45
        Me.Label27.Text = "最佳训练"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label25.Location = New System.Drawing.Point(165, 65)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 12)
        Me.Label25.TabIndex = 44
        Me.Label25.Text = "图像"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label22.Location = New System.Drawing.Point(166, 165)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 12)
        Me.Label22.TabIndex = 79
        Me.Label22.Text = "0.98～1.02"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label13.Location = New System.Drawing.Point(165, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "PatMax"
        '
        'numScaleHigh
        '
        Me.numScaleHigh.BackColor = System.Drawing.Color.Red
        Me.numScaleHigh.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numScaleHigh.Location = New System.Drawing.Point(99, 160)
        Me.numScaleHigh.Name = "numScaleHigh"
        Me.numScaleHigh.Size = New System.Drawing.Size(61, 21)
        Me.numScaleHigh.TabIndex = 62
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label8.Location = New System.Drawing.Point(167, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "默认值"
        '
        'LabelXF
        '
        Me.LabelXF.AutoSize = True
        Me.LabelXF.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelXF.Location = New System.Drawing.Point(8, 41)
        Me.LabelXF.Name = "LabelXF"
        Me.LabelXF.Size = New System.Drawing.Size(65, 12)
        Me.LabelXF.TabIndex = 0
        Me.LabelXF.Text = "训练算法："
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label21.Location = New System.Drawing.Point(84, 163)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 58
        Me.Label21.Text = "～"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "训练模式："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.numFineLimit)
        Me.GroupBox1.Controls.Add(Me.numCoarseLimit)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkAutoSelect)
        Me.GroupBox1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(135, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(108, 82)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'numFineLimit
        '
        Me.numFineLimit.BackColor = System.Drawing.Color.Red
        Me.numFineLimit.Location = New System.Drawing.Point(49, 58)
        Me.numFineLimit.Name = "numFineLimit"
        Me.numFineLimit.Size = New System.Drawing.Size(57, 21)
        Me.numFineLimit.TabIndex = 22
        '
        'numCoarseLimit
        '
        Me.numCoarseLimit.BackColor = System.Drawing.Color.Red
        Me.numCoarseLimit.Location = New System.Drawing.Point(51, 31)
        Me.numCoarseLimit.Name = "numCoarseLimit"
        Me.numCoarseLimit.Size = New System.Drawing.Size(55, 21)
        Me.numCoarseLimit.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "精细度："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "粗糙度："
        '
        'chkAutoSelect
        '
        Me.chkAutoSelect.AutoSize = True
        Me.chkAutoSelect.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkAutoSelect.ForeColor = System.Drawing.Color.Red
        Me.chkAutoSelect.Location = New System.Drawing.Point(3, 14)
        Me.chkAutoSelect.Name = "chkAutoSelect"
        Me.chkAutoSelect.Size = New System.Drawing.Size(102, 16)
        Me.chkAutoSelect.TabIndex = 9
        Me.chkAutoSelect.Text = "自动粗精定位"
        Me.chkAutoSelect.UseVisualStyleBackColor = True
        '
        'cboTrainAlg
        '
        Me.cboTrainAlg.BackColor = System.Drawing.Color.Red
        Me.cboTrainAlg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboTrainAlg.ForeColor = System.Drawing.Color.Red
        Me.cboTrainAlg.FormattingEnabled = True
        Me.cboTrainAlg.Location = New System.Drawing.Point(68, 38)
        Me.cboTrainAlg.Name = "cboTrainAlg"
        Me.cboTrainAlg.Size = New System.Drawing.Size(91, 20)
        Me.cboTrainAlg.TabIndex = 2
        '
        'cboTrainMode
        '
        Me.cboTrainMode.BackColor = System.Drawing.Color.Red
        Me.cboTrainMode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboTrainMode.ForeColor = System.Drawing.Color.Red
        Me.cboTrainMode.FormattingEnabled = True
        Me.cboTrainMode.Location = New System.Drawing.Point(68, 62)
        Me.cboTrainMode.Name = "cboTrainMode"
        Me.cboTrainMode.Size = New System.Drawing.Size(91, 20)
        Me.cboTrainMode.TabIndex = 3
        '
        'chkIgnorePolarity
        '
        Me.chkIgnorePolarity.AutoSize = True
        Me.chkIgnorePolarity.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.chkIgnorePolarity.ForeColor = System.Drawing.Color.Red
        Me.chkIgnorePolarity.Location = New System.Drawing.Point(21, 114)
        Me.chkIgnorePolarity.Name = "chkIgnorePolarity"
        Me.chkIgnorePolarity.Size = New System.Drawing.Size(168, 16)
        Me.chkIgnorePolarity.TabIndex = 8
        Me.chkIgnorePolarity.Text = "忽略极性【边界黑白方向】"
        Me.chkIgnorePolarity.UseVisualStyleBackColor = True
        '
        'cboRunMode
        '
        Me.cboRunMode.BackColor = System.Drawing.Color.Red
        Me.cboRunMode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboRunMode.ForeColor = System.Drawing.Color.Red
        Me.cboRunMode.FormattingEnabled = True
        Me.cboRunMode.Location = New System.Drawing.Point(68, 110)
        Me.cboRunMode.Name = "cboRunMode"
        Me.cboRunMode.Size = New System.Drawing.Size(91, 20)
        Me.cboRunMode.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "查找算法："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "查找模式："
        '
        'cboRunAlg
        '
        Me.cboRunAlg.BackColor = System.Drawing.Color.Red
        Me.cboRunAlg.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cboRunAlg.ForeColor = System.Drawing.Color.Red
        Me.cboRunAlg.FormattingEnabled = True
        Me.cboRunAlg.Location = New System.Drawing.Point(68, 86)
        Me.cboRunAlg.Name = "cboRunAlg"
        Me.cboRunAlg.Size = New System.Drawing.Size(91, 20)
        Me.cboRunAlg.TabIndex = 37
        '
        'numNumberToFind
        '
        Me.numNumberToFind.BackColor = System.Drawing.Color.Red
        Me.numNumberToFind.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.numNumberToFind.Location = New System.Drawing.Point(68, 134)
        Me.numNumberToFind.Name = "numNumberToFind"
        Me.numNumberToFind.Size = New System.Drawing.Size(91, 21)
        Me.numNumberToFind.TabIndex = 41
        '
        'btnScale
        '
        Me.btnScale.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.btnScale.Location = New System.Drawing.Point(23, 138)
        Me.btnScale.Name = "btnScale"
        Me.btnScale.Size = New System.Drawing.Size(86, 20)
        Me.btnScale.TabIndex = 51
        Me.btnScale.Text = "放缩范围:"
        Me.btnScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnScale.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 12)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "查找个数："
        '
        'numScaleLow
        '
        Me.numScaleLow.BackColor = System.Drawing.Color.Red
        Me.numScaleLow.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.numScaleLow.Location = New System.Drawing.Point(17, 161)
        Me.numScaleLow.Name = "numScaleLow"
        Me.numScaleLow.Size = New System.Drawing.Size(66, 21)
        Me.numScaleLow.TabIndex = 58
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label24.Location = New System.Drawing.Point(278, 384)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 12)
        Me.Label24.TabIndex = 85
        Me.Label24.Text = "运行按钮"
        Me.Label24.Visible = False
        '
        'ToolBarPMA
        '
        Me.ToolBarPMA.AutoSize = False
        Me.ToolBarPMA.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarPMA.DropDownArrows = True
        Me.ToolBarPMA.Location = New System.Drawing.Point(272, 417)
        Me.ToolBarPMA.Name = "ToolBarPMA"
        Me.ToolBarPMA.ShowToolTips = True
        Me.ToolBarPMA.Size = New System.Drawing.Size(32, 33)
        Me.ToolBarPMA.TabIndex = 84
        '
        'btnLoadPattern
        '
        Me.btnLoadPattern.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnLoadPattern.ForeColor = System.Drawing.Color.Red
        Me.btnLoadPattern.Location = New System.Drawing.Point(3, 34)
        Me.btnLoadPattern.Name = "btnLoadPattern"
        Me.btnLoadPattern.Size = New System.Drawing.Size(78, 26)
        Me.btnLoadPattern.TabIndex = 82
        Me.btnLoadPattern.Text = "加载模板"
        Me.btnLoadPattern.UseVisualStyleBackColor = True
        Me.btnLoadPattern.Visible = False
        '
        'btnSavePattern
        '
        Me.btnSavePattern.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnSavePattern.ForeColor = System.Drawing.Color.Red
        Me.btnSavePattern.Location = New System.Drawing.Point(3, 3)
        Me.btnSavePattern.Name = "btnSavePattern"
        Me.btnSavePattern.Size = New System.Drawing.Size(78, 26)
        Me.btnSavePattern.TabIndex = 81
        Me.btnSavePattern.Text = "另存模板"
        Me.btnSavePattern.UseVisualStyleBackColor = True
        Me.btnSavePattern.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TabControl1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TabControl1.ItemSize = New System.Drawing.Size(120, 20)
        Me.TabControl1.Location = New System.Drawing.Point(2, 156)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(241, 300)
        Me.TabControl1.TabIndex = 92
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Gray
        Me.TabPage2.Controls.Add(Me.btSetSearchWhere)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.btnAngle)
        Me.TabPage2.Controls.Add(Me.btCheckDefaulPram)
        Me.TabPage2.Controls.Add(Me.btSetDefaulPram)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.btnScale)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.CheckBox2)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.chkTimeoutEnabled)
        Me.TabPage2.Controls.Add(Me.numScaleLow)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.numTimeout)
        Me.TabPage2.Controls.Add(Me.numScaleHigh)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.chkIgnorePolarity)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.mComboBoxRegionSearch)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.numAcceptThreshold)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.numAngleHigh)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.numAngleLow)
        Me.TabPage2.Controls.Add(Me.PanelBZ1)
        Me.TabPage2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(233, 272)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "   基本设定     "
        '
        'btSetSearchWhere
        '
        Me.btSetSearchWhere.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.btSetSearchWhere.Location = New System.Drawing.Point(166, 13)
        Me.btSetSearchWhere.Name = "btSetSearchWhere"
        Me.btSetSearchWhere.Size = New System.Drawing.Size(63, 19)
        Me.btSetSearchWhere.TabIndex = 108
        Me.btSetSearchWhere.Text = "手绘范围"
        Me.btSetSearchWhere.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownHeight = 150
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.IntegralHeight = False
        Me.ComboBox1.Items.AddRange(New Object() {"常用角度", "±180", "±90", "±60", "±45", "±30", "±10", "±5"})
        Me.ComboBox1.Location = New System.Drawing.Point(154, 61)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(72, 20)
        Me.ComboBox1.TabIndex = 107
        '
        'btCheckDefaulPram
        '
        Me.btCheckDefaulPram.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btCheckDefaulPram.ForeColor = System.Drawing.Color.Black
        Me.btCheckDefaulPram.Location = New System.Drawing.Point(114, 236)
        Me.btCheckDefaulPram.Name = "btCheckDefaulPram"
        Me.btCheckDefaulPram.Size = New System.Drawing.Size(103, 34)
        Me.btCheckDefaulPram.TabIndex = 105
        Me.btCheckDefaulPram.Text = "参数检查"
        Me.btCheckDefaulPram.UseVisualStyleBackColor = True
        '
        'btSetDefaulPram
        '
        Me.btSetDefaulPram.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btSetDefaulPram.ForeColor = System.Drawing.Color.Black
        Me.btSetDefaulPram.Location = New System.Drawing.Point(3, 235)
        Me.btSetDefaulPram.Name = "btSetDefaulPram"
        Me.btSetDefaulPram.Size = New System.Drawing.Size(102, 34)
        Me.btSetDefaulPram.TabIndex = 83
        Me.btSetDefaulPram.Text = "默认参数"
        Me.btSetDefaulPram.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(23, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(184, 24)
        Me.Panel1.TabIndex = 85
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.LightGray
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label7.Location = New System.Drawing.Point(18, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 12)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "设置角度： 0度 ～ 0度"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label31.Location = New System.Drawing.Point(4, 142)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(23, 12)
        Me.Label31.TabIndex = 91
        Me.Label31.Text = "5、"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.Label29.Location = New System.Drawing.Point(203, 41)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 11)
        Me.Label29.TabIndex = 89
        Me.Label29.Text = "0.75"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(217, 198)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 88
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.Label20.Location = New System.Drawing.Point(196, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 11)
        Me.Label20.TabIndex = 87
        Me.Label20.Text = "默认值"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(217, 114)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 86
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label35.Location = New System.Drawing.Point(3, 195)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(23, 12)
        Me.Label35.TabIndex = 84
        Me.Label35.Text = "6、"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label34.Location = New System.Drawing.Point(3, 115)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(23, 12)
        Me.Label34.TabIndex = 83
        Me.Label34.Text = "4、"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label33.Location = New System.Drawing.Point(4, 65)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(23, 12)
        Me.Label33.TabIndex = 82
        Me.Label33.Text = "3、"
        '
        'PanelBZ1
        '
        Me.PanelBZ1.Controls.Add(Me.Label32)
        Me.PanelBZ1.Location = New System.Drawing.Point(11, 159)
        Me.PanelBZ1.Name = "PanelBZ1"
        Me.PanelBZ1.Size = New System.Drawing.Size(216, 26)
        Me.PanelBZ1.TabIndex = 104
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Silver
        Me.Label32.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label32.Location = New System.Drawing.Point(5, 4)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(209, 12)
        Me.Label32.TabIndex = 81
        Me.Label32.Text = "已经关闭放缩(限定与模板大小要一样)"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Gray
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.numNumberToFind)
        Me.TabPage3.Controls.Add(Me.cboRunMode)
        Me.TabPage3.Controls.Add(Me.cboTrainAlg)
        Me.TabPage3.Controls.Add(Me.butShowPMAForm)
        Me.TabPage3.Controls.Add(Me.CheckBox3)
        Me.TabPage3.Controls.Add(Me.LabelXF)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.chkeScoreUsingClutter)
        Me.TabPage3.Controls.Add(Me.cboRunAlg)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.cboTrainMode)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(233, 272)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "    高级参数   "
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.btTrainAgain)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 185)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(207, 84)
        Me.GroupBox5.TabIndex = 82
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "用新图重新训练模板"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(8, 65)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(161, 12)
        Me.Label37.TabIndex = 83
        Me.Label37.Text = "步骤三：用新训练区域训练"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 46)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(83, 12)
        Me.Label36.TabIndex = 83
        Me.Label36.Text = "步骤二：掩膜"
        '
        'btTrainAgain
        '
        Me.btTrainAgain.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btTrainAgain.Location = New System.Drawing.Point(6, 18)
        Me.btTrainAgain.Name = "btTrainAgain"
        Me.btTrainAgain.Size = New System.Drawing.Size(195, 25)
        Me.btTrainAgain.TabIndex = 82
        Me.btTrainAgain.Text = "步骤一、取得新图片并设置新原点"
        Me.btTrainAgain.UseVisualStyleBackColor = True
        '
        'butShowPMAForm
        '
        Me.butShowPMAForm.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.butShowPMAForm.Location = New System.Drawing.Point(2, 5)
        Me.butShowPMAForm.Name = "butShowPMAForm"
        Me.butShowPMAForm.Size = New System.Drawing.Size(113, 27)
        Me.butShowPMAForm.TabIndex = 81
        Me.butShowPMAForm.Text = "高级设置窗口"
        Me.butShowPMAForm.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CheckBox3.ForeColor = System.Drawing.Color.Red
        Me.CheckBox3.Location = New System.Drawing.Point(169, 163)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox3.TabIndex = 80
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'MoveOrgToCenter
        '
        Me.MoveOrgToCenter.Font = New System.Drawing.Font("宋体", 8.0!, System.Drawing.FontStyle.Bold)
        Me.MoveOrgToCenter.Location = New System.Drawing.Point(126, 326)
        Me.MoveOrgToCenter.Name = "MoveOrgToCenter"
        Me.MoveOrgToCenter.Size = New System.Drawing.Size(113, 30)
        Me.MoveOrgToCenter.TabIndex = 77
        Me.MoveOrgToCenter.Text = "(请手动拖到中心)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "移原点到中心"
        Me.MoveOrgToCenter.UseVisualStyleBackColor = True
        '
        'chkShowFineFeatures
        '
        Me.chkShowFineFeatures.AutoSize = True
        Me.chkShowFineFeatures.ForeColor = System.Drawing.Color.Red
        Me.chkShowFineFeatures.Location = New System.Drawing.Point(258, 341)
        Me.chkShowFineFeatures.Name = "chkShowFineFeatures"
        Me.chkShowFineFeatures.Size = New System.Drawing.Size(84, 16)
        Me.chkShowFineFeatures.TabIndex = 78
        Me.chkShowFineFeatures.Text = "显示精定位"
        Me.chkShowFineFeatures.UseVisualStyleBackColor = True
        '
        'chkShowCoarseFeatures
        '
        Me.chkShowCoarseFeatures.AutoSize = True
        Me.chkShowCoarseFeatures.ForeColor = System.Drawing.Color.Red
        Me.chkShowCoarseFeatures.Location = New System.Drawing.Point(258, 323)
        Me.chkShowCoarseFeatures.Name = "chkShowCoarseFeatures"
        Me.chkShowCoarseFeatures.Size = New System.Drawing.Size(84, 16)
        Me.chkShowCoarseFeatures.TabIndex = 77
        Me.chkShowCoarseFeatures.Text = "显示粗定位"
        Me.chkShowCoarseFeatures.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(252, 12)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "输入的图片与搜索范围【相机拍照的图片】"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(7, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 12)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "训练的图片"
        '
        'SetTrainMask
        '
        Me.SetTrainMask.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.SetTrainMask.Location = New System.Drawing.Point(257, 289)
        Me.SetTrainMask.Name = "SetTrainMask"
        Me.SetTrainMask.Size = New System.Drawing.Size(82, 30)
        Me.SetTrainMask.TabIndex = 99
        Me.SetTrainMask.Text = "模板掩膜"
        Me.SetTrainMask.UseVisualStyleBackColor = True
        '
        'chkShowCoordinateAxes
        '
        Me.chkShowCoordinateAxes.AutoSize = True
        Me.chkShowCoordinateAxes.ForeColor = System.Drawing.Color.Red
        Me.chkShowCoordinateAxes.Location = New System.Drawing.Point(251, 306)
        Me.chkShowCoordinateAxes.Name = "chkShowCoordinateAxes"
        Me.chkShowCoordinateAxes.Size = New System.Drawing.Size(84, 16)
        Me.chkShowCoordinateAxes.TabIndex = 101
        Me.chkShowCoordinateAxes.Text = "显示坐标轴"
        Me.chkShowCoordinateAxes.UseVisualStyleBackColor = True
        '
        'chkShowResultOrigins
        '
        Me.chkShowResultOrigins.AutoSize = True
        Me.chkShowResultOrigins.ForeColor = System.Drawing.Color.Red
        Me.chkShowResultOrigins.Location = New System.Drawing.Point(251, 324)
        Me.chkShowResultOrigins.Name = "chkShowResultOrigins"
        Me.chkShowResultOrigins.Size = New System.Drawing.Size(72, 16)
        Me.chkShowResultOrigins.TabIndex = 101
        Me.chkShowResultOrigins.Tag = ""
        Me.chkShowResultOrigins.Text = "显示原点"
        Me.chkShowResultOrigins.UseVisualStyleBackColor = True
        '
        'chkShowResultRegions
        '
        Me.chkShowResultRegions.AutoSize = True
        Me.chkShowResultRegions.ForeColor = System.Drawing.Color.Red
        Me.chkShowResultRegions.Location = New System.Drawing.Point(251, 342)
        Me.chkShowResultRegions.Name = "chkShowResultRegions"
        Me.chkShowResultRegions.Size = New System.Drawing.Size(96, 16)
        Me.chkShowResultRegions.TabIndex = 101
        Me.chkShowResultRegions.Text = "显示匹配区域"
        Me.chkShowResultRegions.UseVisualStyleBackColor = True
        '
        'FitTrainImage
        '
        Me.FitTrainImage.Location = New System.Drawing.Point(269, 8)
        Me.FitTrainImage.Name = "FitTrainImage"
        Me.FitTrainImage.Size = New System.Drawing.Size(82, 23)
        Me.FitTrainImage.TabIndex = 102
        Me.FitTrainImage.Text = "适应图像"
        Me.FitTrainImage.UseVisualStyleBackColor = True
        '
        'FitInputImage
        '
        Me.FitInputImage.Location = New System.Drawing.Point(263, 8)
        Me.FitInputImage.Name = "FitInputImage"
        Me.FitInputImage.Size = New System.Drawing.Size(82, 23)
        Me.FitInputImage.TabIndex = 102
        Me.FitInputImage.Text = "适应图像"
        Me.FitInputImage.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Gray
        Me.GroupBox3.Controls.Add(Me.btSetMatchWhere)
        Me.GroupBox3.Controls.Add(Me.cbMeasure)
        Me.GroupBox3.Controls.Add(Me.txtPCPString)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.MoveOrgToCenter)
        Me.GroupBox3.Controls.Add(Me.CogDisplayTrain)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.btnGrabTrainImage)
        Me.GroupBox3.Controls.Add(Me.btnTrain)
        Me.GroupBox3.Controls.Add(Me.chkShowCoarseFeatures)
        Me.GroupBox3.Controls.Add(Me.mComboBox)
        Me.GroupBox3.Controls.Add(Me.FitTrainImage)
        Me.GroupBox3.Controls.Add(Me.chkShowFineFeatures)
        Me.GroupBox3.Controls.Add(Me.SetTrainMask)
        Me.GroupBox3.Location = New System.Drawing.Point(243, -4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(357, 384)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        '
        'btSetMatchWhere
        '
        Me.btSetMatchWhere.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.btSetMatchWhere.Location = New System.Drawing.Point(6, 343)
        Me.btSetMatchWhere.Name = "btSetMatchWhere"
        Me.btSetMatchWhere.Size = New System.Drawing.Size(62, 19)
        Me.btSetMatchWhere.TabIndex = 104
        Me.btSetMatchWhere.Text = "手绘区域"
        Me.btSetMatchWhere.UseVisualStyleBackColor = True
        '
        'cbMeasure
        '
        Me.cbMeasure.AutoSize = True
        Me.cbMeasure.Enabled = False
        Me.cbMeasure.Location = New System.Drawing.Point(218, 14)
        Me.cbMeasure.Name = "cbMeasure"
        Me.cbMeasure.Size = New System.Drawing.Size(48, 16)
        Me.cbMeasure.TabIndex = 103
        Me.cbMeasure.Text = "测量"
        Me.cbMeasure.UseVisualStyleBackColor = True
        '
        'CogDisplayTrain
        '
        Me.CogDisplayTrain.ColorMapLowerClipColor = System.Drawing.Color.Black
        Me.CogDisplayTrain.ColorMapLowerRoiLimit = 0.0R
        Me.CogDisplayTrain.ColorMapPredefined = Cognex.VisionPro.Display.CogDisplayColorMapPredefinedConstants.None
        Me.CogDisplayTrain.ColorMapUpperClipColor = System.Drawing.Color.Black
        Me.CogDisplayTrain.ColorMapUpperRoiLimit = 1.0R
        Me.CogDisplayTrain.Location = New System.Drawing.Point(6, 33)
        Me.CogDisplayTrain.MouseWheelMode = Cognex.VisionPro.Display.CogDisplayMouseWheelModeConstants.Zoom1
        Me.CogDisplayTrain.MouseWheelSensitivity = 1.0R
        Me.CogDisplayTrain.Name = "CogDisplayTrain"
        Me.CogDisplayTrain.OcxState = CType(resources.GetObject("CogDisplayTrain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.CogDisplayTrain.Size = New System.Drawing.Size(345, 257)
        Me.CogDisplayTrain.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chebAutoImage)
        Me.GroupBox4.Controls.Add(Me.CogRecordDisplayInput)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.FitInputImage)
        Me.GroupBox4.Controls.Add(Me.chkShowCoordinateAxes)
        Me.GroupBox4.Controls.Add(Me.chkShowResultRegions)
        Me.GroupBox4.Controls.Add(Me.chkShowResultOrigins)
        Me.GroupBox4.Location = New System.Drawing.Point(600, -4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(364, 384)
        Me.GroupBox4.TabIndex = 103
        Me.GroupBox4.TabStop = False
        '
        'chebAutoImage
        '
        Me.chebAutoImage.AutoSize = True
        Me.chebAutoImage.Checked = True
        Me.chebAutoImage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chebAutoImage.ForeColor = System.Drawing.Color.Black
        Me.chebAutoImage.Location = New System.Drawing.Point(251, 360)
        Me.chebAutoImage.Name = "chebAutoImage"
        Me.chebAutoImage.Size = New System.Drawing.Size(96, 16)
        Me.chebAutoImage.TabIndex = 103
        Me.chebAutoImage.Tag = ""
        Me.chebAutoImage.Text = "图像自动适应"
        Me.chebAutoImage.UseVisualStyleBackColor = True
        '
        'CogRecordDisplayInput
        '
        Me.CogRecordDisplayInput.ColorMapLowerClipColor = System.Drawing.Color.Black
        Me.CogRecordDisplayInput.ColorMapLowerRoiLimit = 0.0R
        Me.CogRecordDisplayInput.ColorMapPredefined = Cognex.VisionPro.Display.CogDisplayColorMapPredefinedConstants.None
        Me.CogRecordDisplayInput.ColorMapUpperClipColor = System.Drawing.Color.Black
        Me.CogRecordDisplayInput.ColorMapUpperRoiLimit = 1.0R
        Me.CogRecordDisplayInput.Location = New System.Drawing.Point(5, 33)
        Me.CogRecordDisplayInput.MouseWheelMode = Cognex.VisionPro.Display.CogDisplayMouseWheelModeConstants.Zoom1
        Me.CogRecordDisplayInput.MouseWheelSensitivity = 1.0R
        Me.CogRecordDisplayInput.Name = "CogRecordDisplayInput"
        Me.CogRecordDisplayInput.OcxState = CType(resources.GetObject("CogRecordDisplayInput.OcxState"), System.Windows.Forms.AxHost.State)
        Me.CogRecordDisplayInput.Size = New System.Drawing.Size(347, 257)
        Me.CogRecordDisplayInput.TabIndex = 0
        '
        'sbrStatus
        '
        Me.sbrStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.sbrStatus.Location = New System.Drawing.Point(3, 460)
        Me.sbrStatus.Name = "sbrStatus"
        Me.sbrStatus.Size = New System.Drawing.Size(964, 19)
        Me.sbrStatus.TabIndex = 105
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 400
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnLoadPattern)
        Me.Panel2.Controls.Add(Me.btnSavePattern)
        Me.Panel2.Location = New System.Drawing.Point(142, 84)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(87, 63)
        Me.Panel2.TabIndex = 104
        Me.Panel2.Visible = False
        '
        'pnelMoveRecordBt
        '
        Me.pnelMoveRecordBt.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnelMoveRecordBt.Controls.Add(Me.lbFindCircle)
        Me.pnelMoveRecordBt.Controls.Add(Me.Panel3)
        Me.pnelMoveRecordBt.Controls.Add(Me.btHide)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_BiggerUD)
        Me.pnelMoveRecordBt.Controls.Add(Me.btFindCenterFromCircle)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_SmallerUD)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_BiggerRL)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_SmallerLR)
        Me.pnelMoveRecordBt.Controls.Add(Me.rb100)
        Me.pnelMoveRecordBt.Controls.Add(Me.rb005)
        Me.pnelMoveRecordBt.Controls.Add(Me.rb001)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_DRL)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_DLR)
        Me.pnelMoveRecordBt.Controls.Add(Me.btDown)
        Me.pnelMoveRecordBt.Controls.Add(Me.btUp)
        Me.pnelMoveRecordBt.Controls.Add(Me.btRight)
        Me.pnelMoveRecordBt.Controls.Add(Me.btLeft)
        Me.pnelMoveRecordBt.Location = New System.Drawing.Point(588, 1)
        Me.pnelMoveRecordBt.Name = "pnelMoveRecordBt"
        Me.pnelMoveRecordBt.Size = New System.Drawing.Size(207, 132)
        Me.pnelMoveRecordBt.TabIndex = 242
        Me.pnelMoveRecordBt.Visible = False
        '
        'lbFindCircle
        '
        Me.lbFindCircle.AutoSize = True
        Me.lbFindCircle.Location = New System.Drawing.Point(52, 111)
        Me.lbFindCircle.Name = "lbFindCircle"
        Me.lbFindCircle.Size = New System.Drawing.Size(59, 12)
        Me.lbFindCircle.TabIndex = 250
        Me.lbFindCircle.Text = "圆直径:20"
        Me.lbFindCircle.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Controls.Add(Me.NupMoHu)
        Me.Panel3.Controls.Add(Me.nbUpDown)
        Me.Panel3.Controls.Add(Me.cbLimitR)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.rbInIs_Hei)
        Me.Panel3.Controls.Add(Me.rbInIs_Bai)
        Me.Panel3.Location = New System.Drawing.Point(3, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(185, 42)
        Me.Panel3.TabIndex = 249
        '
        'NupMoHu
        '
        Me.NupMoHu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NupMoHu.Location = New System.Drawing.Point(124, 21)
        Me.NupMoHu.Maximum = New Decimal(New Integer() {250, 0, 0, 0})
        Me.NupMoHu.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NupMoHu.Name = "NupMoHu"
        Me.NupMoHu.Size = New System.Drawing.Size(48, 17)
        Me.NupMoHu.TabIndex = 252
        Me.NupMoHu.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nbUpDown
        '
        Me.nbUpDown.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.nbUpDown.DecimalPlaces = 1
        Me.nbUpDown.Location = New System.Drawing.Point(124, 2)
        Me.nbUpDown.Name = "nbUpDown"
        Me.nbUpDown.Size = New System.Drawing.Size(59, 17)
        Me.nbUpDown.TabIndex = 251
        Me.nbUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nbUpDown.Visible = False
        '
        'cbLimitR
        '
        Me.cbLimitR.AutoSize = True
        Me.cbLimitR.Location = New System.Drawing.Point(56, 3)
        Me.cbLimitR.Name = "cbLimitR"
        Me.cbLimitR.Size = New System.Drawing.Size(72, 16)
        Me.cbLimitR.TabIndex = 250
        Me.cbLimitR.Text = "限制直径"
        Me.cbLimitR.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(78, 23)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(47, 12)
        Me.Label38.TabIndex = 251
        Me.Label38.Text = "模糊值:"
        '
        'rbInIs_Hei
        '
        Me.rbInIs_Hei.AutoSize = True
        Me.rbInIs_Hei.Location = New System.Drawing.Point(0, 20)
        Me.rbInIs_Hei.Name = "rbInIs_Hei"
        Me.rbInIs_Hei.Size = New System.Drawing.Size(47, 16)
        Me.rbInIs_Hei.TabIndex = 249
        Me.rbInIs_Hei.Text = "内黑"
        Me.rbInIs_Hei.UseVisualStyleBackColor = True
        '
        'rbInIs_Bai
        '
        Me.rbInIs_Bai.AutoSize = True
        Me.rbInIs_Bai.Checked = True
        Me.rbInIs_Bai.Location = New System.Drawing.Point(0, 4)
        Me.rbInIs_Bai.Name = "rbInIs_Bai"
        Me.rbInIs_Bai.Size = New System.Drawing.Size(47, 16)
        Me.rbInIs_Bai.TabIndex = 249
        Me.rbInIs_Bai.TabStop = True
        Me.rbInIs_Bai.Text = "内白"
        Me.rbInIs_Bai.UseVisualStyleBackColor = True
        '
        'btHide
        '
        Me.btHide.Font = New System.Drawing.Font("宋体", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btHide.ForeColor = System.Drawing.Color.Red
        Me.btHide.Location = New System.Drawing.Point(172, -1)
        Me.btHide.Name = "btHide"
        Me.btHide.Size = New System.Drawing.Size(18, 17)
        Me.btHide.TabIndex = 247
        Me.btHide.Text = "×"
        Me.btHide.UseVisualStyleBackColor = True
        '
        'bt_BiggerUD
        '
        Me.bt_BiggerUD.Font = New System.Drawing.Font("宋体", 6.0!)
        Me.bt_BiggerUD.Location = New System.Drawing.Point(30, 4)
        Me.bt_BiggerUD.Name = "bt_BiggerUD"
        Me.bt_BiggerUD.Size = New System.Drawing.Size(24, 24)
        Me.bt_BiggerUD.TabIndex = 245
        Me.bt_BiggerUD.Text = "∧" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "∨"
        Me.bt_BiggerUD.UseVisualStyleBackColor = True
        '
        'btFindCenterFromCircle
        '
        Me.btFindCenterFromCircle.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.btFindCenterFromCircle.Location = New System.Drawing.Point(1, 107)
        Me.btFindCenterFromCircle.Name = "btFindCenterFromCircle"
        Me.btFindCenterFromCircle.Size = New System.Drawing.Size(48, 22)
        Me.btFindCenterFromCircle.TabIndex = 248
        Me.btFindCenterFromCircle.Text = "找圆"
        Me.btFindCenterFromCircle.UseVisualStyleBackColor = True
        '
        'bt_SmallerUD
        '
        Me.bt_SmallerUD.Font = New System.Drawing.Font("宋体", 6.0!)
        Me.bt_SmallerUD.Location = New System.Drawing.Point(31, 34)
        Me.bt_SmallerUD.Name = "bt_SmallerUD"
        Me.bt_SmallerUD.Size = New System.Drawing.Size(24, 24)
        Me.bt_SmallerUD.TabIndex = 246
        Me.bt_SmallerUD.Text = "∨" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "∧"
        Me.bt_SmallerUD.UseVisualStyleBackColor = True
        '
        'bt_BiggerRL
        '
        Me.bt_BiggerRL.AutoSize = True
        Me.bt_BiggerRL.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.bt_BiggerRL.Location = New System.Drawing.Point(3, 4)
        Me.bt_BiggerRL.Name = "bt_BiggerRL"
        Me.bt_BiggerRL.Size = New System.Drawing.Size(27, 22)
        Me.bt_BiggerRL.TabIndex = 243
        Me.bt_BiggerRL.Text = "<>"
        Me.bt_BiggerRL.UseVisualStyleBackColor = True
        '
        'bt_SmallerLR
        '
        Me.bt_SmallerLR.AutoSize = True
        Me.bt_SmallerLR.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.bt_SmallerLR.Location = New System.Drawing.Point(3, 35)
        Me.bt_SmallerLR.Name = "bt_SmallerLR"
        Me.bt_SmallerLR.Size = New System.Drawing.Size(27, 21)
        Me.bt_SmallerLR.TabIndex = 244
        Me.bt_SmallerLR.Text = "><"
        Me.bt_SmallerLR.UseVisualStyleBackColor = True
        '
        'rb100
        '
        Me.rb100.AutoSize = True
        Me.rb100.Location = New System.Drawing.Point(143, 10)
        Me.rb100.Name = "rb100"
        Me.rb100.Size = New System.Drawing.Size(29, 16)
        Me.rb100.TabIndex = 242
        Me.rb100.Text = "1"
        Me.rb100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb100.UseVisualStyleBackColor = True
        '
        'rb005
        '
        Me.rb005.AutoSize = True
        Me.rb005.Location = New System.Drawing.Point(143, 27)
        Me.rb005.Name = "rb005"
        Me.rb005.Size = New System.Drawing.Size(47, 16)
        Me.rb005.TabIndex = 242
        Me.rb005.Text = "0.05"
        Me.rb005.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb005.UseVisualStyleBackColor = True
        '
        'rb001
        '
        Me.rb001.AutoSize = True
        Me.rb001.Checked = True
        Me.rb001.Location = New System.Drawing.Point(143, 43)
        Me.rb001.Name = "rb001"
        Me.rb001.Size = New System.Drawing.Size(47, 16)
        Me.rb001.TabIndex = 242
        Me.rb001.TabStop = True
        Me.rb001.Text = "0.01"
        Me.rb001.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb001.UseVisualStyleBackColor = True
        '
        'bt_DRL
        '
        Me.bt_DRL.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.bt_DRL.Location = New System.Drawing.Point(61, 5)
        Me.bt_DRL.Name = "bt_DRL"
        Me.bt_DRL.Size = New System.Drawing.Size(27, 24)
        Me.bt_DRL.TabIndex = 241
        Me.bt_DRL.Text = "↙"
        Me.bt_DRL.UseVisualStyleBackColor = True
        '
        'bt_DLR
        '
        Me.bt_DLR.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.bt_DLR.Location = New System.Drawing.Point(115, 5)
        Me.bt_DLR.Name = "bt_DLR"
        Me.bt_DLR.Size = New System.Drawing.Size(27, 24)
        Me.bt_DLR.TabIndex = 240
        Me.bt_DLR.Text = "↘"
        Me.bt_DLR.UseVisualStyleBackColor = True
        '
        'btDown
        '
        Me.btDown.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btDown.Location = New System.Drawing.Point(88, 34)
        Me.btDown.Name = "btDown"
        Me.btDown.Size = New System.Drawing.Size(27, 24)
        Me.btDown.TabIndex = 239
        Me.btDown.Text = "↓"
        Me.btDown.UseVisualStyleBackColor = True
        '
        'btUp
        '
        Me.btUp.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btUp.Location = New System.Drawing.Point(88, 5)
        Me.btUp.Name = "btUp"
        Me.btUp.Size = New System.Drawing.Size(27, 24)
        Me.btUp.TabIndex = 238
        Me.btUp.Text = "↑"
        Me.btUp.UseVisualStyleBackColor = True
        '
        'btRight
        '
        Me.btRight.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btRight.Location = New System.Drawing.Point(115, 34)
        Me.btRight.Name = "btRight"
        Me.btRight.Size = New System.Drawing.Size(27, 24)
        Me.btRight.TabIndex = 237
        Me.btRight.Text = "→"
        Me.btRight.UseVisualStyleBackColor = True
        '
        'btLeft
        '
        Me.btLeft.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btLeft.Location = New System.Drawing.Point(61, 34)
        Me.btLeft.Name = "btLeft"
        Me.btLeft.Size = New System.Drawing.Size(27, 24)
        Me.btLeft.TabIndex = 236
        Me.btLeft.Text = "←"
        Me.btLeft.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.Controls.Add(Me.Label39)
        Me.Panel4.Controls.Add(Me.btFindLine)
        Me.Panel4.Location = New System.Drawing.Point(588, 139)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(207, 118)
        Me.Panel4.TabIndex = 243
        Me.Panel4.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(52, 84)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(59, 12)
        Me.Label39.TabIndex = 250
        Me.Label39.Text = "圆直径:20"
        Me.Label39.Visible = False
        '
        'btFindLine
        '
        Me.btFindLine.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.btFindLine.Location = New System.Drawing.Point(1, 80)
        Me.btFindLine.Name = "btFindLine"
        Me.btFindLine.Size = New System.Drawing.Size(48, 22)
        Me.btFindLine.TabIndex = 248
        Me.btFindLine.Text = "找角"
        Me.btFindLine.UseVisualStyleBackColor = True
        '
        'HC_PMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.pnelMoveRecordBt)
        Me.Controls.Add(Me.ToolBarPMA)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblNumResults)
        Me.Controls.Add(Me.PatternDisplayGroupBox)
        Me.Controls.Add(Me.sbrStatus)
        Me.Controls.Add(Me.grdPMAlignResults)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCenterOrigin)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label24)
        Me.Name = "HC_PMA"
        Me.Size = New System.Drawing.Size(971, 502)
        Me.grdPMAlignResults.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numAcceptThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAngleLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAngleHigh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PatternDisplayGroupBox.ResumeLayout(False)
        Me.PatternDisplayGroupBox.PerformLayout()
        CType(Me.PatternDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaleHigh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numFineLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCoarseLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNumberToFind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaleLow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelBZ1.ResumeLayout(False)
        Me.PanelBZ1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.CogDisplayTrain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.CogRecordDisplayInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.pnelMoveRecordBt.ResumeLayout(False)
        Me.pnelMoveRecordBt.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NupMoHu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nbUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
