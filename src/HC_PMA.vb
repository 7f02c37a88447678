Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets methods with a Handles clause for it receive its events, and
    ''' assigning a new control to the field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents FitTrainImage As System.Windows.Forms.Button
    Friend WithEvents FitInputImage As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As FXPLC.GroupBoxBZ
    Friend WithEvents GroupBox4 As FXPLC.GroupBoxBZ
    ''' <summary>
    ''' Its Click event is delivered only through this WithEvents field, so a handler for it needs a
    ''' Handles clause naming butShowPMAForm.
    ''' </summary>
    Friend WithEvents butShowPMAForm As System.Windows.Forms.Button
    ''' <summary>
    ''' The other field, lblControlStateIn, is a separate Label field that is Public and has no
    ''' WithEvents, so the two can refer to different controls.
    ''' </summary>
    Friend WithEvents lblControlState As System.Windows.Forms.Label
    Friend WithEvents sbrStatus As FXPLC.PanelBZ
    Friend WithEvents MoveOrgToCenter As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread. Tick handlers can touch the controls directly,
    ''' but a long handler blocks the display until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As FXPLC.PanelBZ
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged is raised when Checked is set from code as well as by a click, so handlers
    ''' bound to these check boxes also run during programmatic updates.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents PanelBZ1 As FXPLC.PanelBZ
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btSetDefaulPram As System.Windows.Forms.Button
    Friend WithEvents btCheckDefaulPram As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedIndex is -1 while no item is selected, so code reading it must allow for that before
    ''' indexing the items.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbMeasure As System.Windows.Forms.CheckBox
    Friend WithEvents btTrainAgain As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents pnelMoveRecordBt As System.Windows.Forms.Panel
    Friend WithEvents btHide As System.Windows.Forms.Button
    Friend WithEvents bt_BiggerUD As System.Windows.Forms.Button
    Friend WithEvents bt_SmallerUD As System.Windows.Forms.Button
    Friend WithEvents bt_BiggerRL As System.Windows.Forms.Button
    Friend WithEvents bt_SmallerLR As System.Windows.Forms.Button
    ''' <summary>
    ''' Radio buttons that share one parent container uncheck each other automatically while
    ''' AutoCheck is on, so at most one button in such a group is checked at a time.
    ''' </summary>
    Friend WithEvents rb100 As System.Windows.Forms.RadioButton
    Friend WithEvents rb005 As System.Windows.Forms.RadioButton
    Friend WithEvents rb001 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_DRL As System.Windows.Forms.Button
    Friend WithEvents bt_DLR As System.Windows.Forms.Button
    Friend WithEvents btDown As System.Windows.Forms.Button
    Friend WithEvents btUp As System.Windows.Forms.Button
    Friend WithEvents btRight As System.Windows.Forms.Button
    Friend WithEvents btLeft As System.Windows.Forms.Button
    Friend WithEvents btFindCenterFromCircle As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rbInIs_Bai As System.Windows.Forms.RadioButton
    Friend WithEvents rbInIs_Hei As System.Windows.Forms.RadioButton
    Friend WithEvents cbLimitR As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal limited to Minimum through Maximum, and setting a value
    ''' outside that range from code throws ArgumentOutOfRangeException instead of clamping it.
    ''' </summary>
    Friend WithEvents nbUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbFindCircle As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like nbUpDown, this Decimal Value must be converted before it is used in Double or Integer
    ''' arithmetic.
    ''' </summary>
    Friend WithEvents NupMoHu As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btFindLine As System.Windows.Forms.Button
    Friend WithEvents btSetMatchWhere As System.Windows.Forms.Button
    Friend WithEvents btSetSearchWhere As System.Windows.Forms.Button

    ''' <summary>
    ''' This is class-level Dim, so it is private to this control and starts False.
    ''' </summary>
    Dim IsShowEnglish As Boolean

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public cboTrainAlgIn As ComboBox
    ''' <summary>
    ''' These Public fields have no WithEvents and start as Nothing, so they stay Nothing until code
    ''' assigns controls to them, and their events can be handled only by wiring them with
    ''' AddHandler.
    ''' </summary>
    Public cboTrainModeIn As ComboBox
    Public btnSavePatternIn As Button
    Public btnLoadPatternIn As Button
    Public chkIgnorePolarityIn As CheckBox
    Public chkAutoSelectIn As CheckBox
    ''' <summary>
    ''' The CogNumericUpDown fields, like the other Public fields here, can be read or replaced from
    ''' outside the control, so any code that uses them must check for Nothing first.
    ''' </summary>
    Public numCoarseLimitIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public numFineLimitIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    ''' <summary>
    ''' InfoBoxTemp is typed from a Cognex.VisionPro.Internal namespace and starts as Nothing like
    ''' the fields around it.
    ''' </summary>
    Public InfoBoxTemp As Cognex.VisionPro.Internal.CogInfoBox
    Public btnCenterOriginIn As Button
    'MeasurementTab tab on form
    Public numNumberToFindIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    ''' <summary>
    ''' These fields also start as Nothing, and each one must be assigned before its value is read.
    ''' </summary>
    Public numAcceptThresholdIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public numTimeoutIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public chkeScoreUsingClutterIn As CheckBox
    Public chkTimeoutEnabledIn As CheckBox
    'RunTab tab on form
    Public cboRunModeIn As ComboBox
    Public cboRunAlgIn As ComboBox
    Public btnAngleIn As Button
    ''' <summary>
    ''' The high and low fields for angle and scale are two independent references, and nothing in
    ''' these declarations ties one to the other.
    ''' </summary>
    Public numAngleHighIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public numAngleLowIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public btnScaleIn As Button
    Public numScaleHighIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    Public numScaleLowIn As Cognex.VisionPro.Implementation.CogNumericUpDown
    'DisplayTab tab on form
    'GraphicsTab tab on form
    Public chkShowMatchFeaturesIn As CheckBox
    ''' <summary>
    ''' These check boxes are Public and have no WithEvents, so any CheckedChanged handling for them
    ''' must be attached with AddHandler after they are assigned.
    ''' </summary>
    Public chkShowResultOriginsIn As CheckBox
    Public chkShowCoordinateAxesIn As CheckBox
    Public chkShowResultRegionsIn As CheckBox
    Public chkShowSearchRegionIn As CheckBox
    Public chkShowSearchImgMaskIn As CheckBox
    Public chkShowTrainImgMaskIn As CheckBox
    ''' <summary>
    ''' This label field starts as Nothing until something assigns it, separately from the designer
    ''' field lblControlState.
    ''' </summary>
    Public lblControlStateIn As Label  '改PMA状态的label
    ''' <summary>
    ''' Both measure-line fields start as Nothing and must be created before use.
    ''' </summary>
    Private DisplayMeasureTrain As DisplayMeaserLine
    Private DisplayMeasureInput As DisplayMeaserLine
    ''' <summary>
    ''' This starts at 0.0 and the flag below starts False until code assigns them.
    ''' </summary>
    Private EOF_K_ValueInside As Double

    '-------------外部交互事件-------------------------
    Public Event HC_TrainBtnClick As HC_TrainBtnClickEventHandler
    ''' <summary>
    ''' Each Public Event can be raised only from inside this class with RaiseEvent, which does
    ''' nothing when no handler is attached, so raising one with no subscriber is harmless.
    ''' </summary>
    Public Event HC_TrainOriginChanged As HC_TrainOriginChangedEventHandler
    Public Event HC_SetDefaulPram_Click As HC_SetDefaulPram_ClickEventHandler
    ''' <summary>
    ''' Both default-parameter events are raised without checking for subscribers, in the same way
    ''' as the two events above.
    ''' </summary>
    Public Event HC_CheckDefaulPram_Click As HC_CheckDefaulPram_ClickEventHandler

    ''' <summary>
    ''' This starts False.
    ''' </summary>
    Private IsFindRuning As Boolean

#Region "选择轴方向相关参数"
    ''' <summary>
    ''' All four axis flags start False, so the swap and every direction inversion are off until
    ''' set.
    ''' </summary>
    Private HC_IsAxisADirInventInside As Boolean
#End Region

End Class
