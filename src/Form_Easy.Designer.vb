Partial Class Form_Easy
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextB_OM_cos As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextB_OM_sin As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TextB_OM_k As System.Windows.Forms.TextBox
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents TextMT_AB_Y As System.Windows.Forms.TextBox
    Friend WithEvents TextMT_AB_X As System.Windows.Forms.TextBox
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextBCCD2CenterInM_y As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBCCD2CenterInM_x As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextB_tnoT_k As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents TextB_tnoT_cos As System.Windows.Forms.TextBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents TextB_tnoT_sin As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TextBCCDMachineX As System.Windows.Forms.TextBox
    Friend WithEvents Label174 As System.Windows.Forms.Label
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Label175 As System.Windows.Forms.Label
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Label177 As System.Windows.Forms.Label
    Friend WithEvents Label178 As System.Windows.Forms.Label
    Friend WithEvents Label179 As System.Windows.Forms.Label
    Friend WithEvents TextBox67 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox68 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox69 As System.Windows.Forms.TextBox
    Friend WithEvents Label180 As System.Windows.Forms.Label
    Friend WithEvents Label201 As System.Windows.Forms.Label
    Friend WithEvents Label202 As System.Windows.Forms.Label
    Friend WithEvents Label204 As System.Windows.Forms.Label
    Friend WithEvents Label206 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label205 As System.Windows.Forms.Label
    Friend WithEvents TextBCCDMachineY As System.Windows.Forms.TextBox
    Friend WithEvents Label340 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents Panel70 As System.Windows.Forms.Panel
    Friend WithEvents Label455 As System.Windows.Forms.Label
    Friend WithEvents TMark1_WL_CoordX As System.Windows.Forms.TextBox
    Friend WithEvents TMark1_WL_CoordY As System.Windows.Forms.TextBox
    Friend WithEvents Label456 As System.Windows.Forms.Label
    Friend WithEvents TM1_CCDup_TnoX As System.Windows.Forms.TextBox
    Friend WithEvents TM1_CCDup_TnoY As System.Windows.Forms.TextBox
    Friend WithEvents TM1_Axis_PositionX As System.Windows.Forms.TextBox
    Friend WithEvents TM1_Axis_PositionY As System.Windows.Forms.TextBox
    Friend WithEvents Label457 As System.Windows.Forms.Label
    Friend WithEvents Label458 As System.Windows.Forms.Label
    Friend WithEvents Label465 As System.Windows.Forms.Label
    Friend WithEvents Panel72 As System.Windows.Forms.Panel
    Friend WithEvents Label463 As System.Windows.Forms.Label
    Friend WithEvents TPastePoint_WL_CoordY As System.Windows.Forms.TextBox
    Friend WithEvents TPastePoint_WL_CoordX As System.Windows.Forms.TextBox
    Friend WithEvents TPastePoint_WL_CoordA As System.Windows.Forms.TextBox
    Friend WithEvents Label464 As System.Windows.Forms.Label
    Friend WithEvents Label471 As System.Windows.Forms.Label
    Friend WithEvents Panel74 As System.Windows.Forms.Panel
    Friend WithEvents Label469 As System.Windows.Forms.Label
    Friend WithEvents TTP_TrigPoint_CCD_Old_A As System.Windows.Forms.TextBox
    Friend WithEvents TTP_TrigPoint_CCD_Old_X As System.Windows.Forms.TextBox
    Friend WithEvents TTP_TrigPoint_CCD_Old_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label470 As System.Windows.Forms.Label
    Friend WithEvents Label472 As System.Windows.Forms.Label
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '只放代码读写的控件: 每页一个流式布局, 每个文本框前一个标签
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        TabControl3 = New TabControl With {.Dock = DockStyle.Fill}

        Page(TabPage10, "系统参数")
        Head("下相机 Old→M")
        Box("sin", TextB_OM_sin) : Box("cos", TextB_OM_cos) : Box("k", TextB_OM_k)
        Head("上相机 Tno→T")
        Box("sin", TextB_tnoT_sin) : Box("cos", TextB_tnoT_cos) : Box("k", TextB_tnoT_k)
        Head("上相机触发位置, 吸头中心(M), M→T 的 A/B, 激光中心(M)")
        Box("触发位置X", TextBCCDMachineX) : Box("触发位置Y", TextBCCDMachineY)
        Box("吸头中心X", TextBCCD2CenterInM_x) : Box("吸头中心Y", TextBCCD2CenterInM_y)
        Box("M→T A", TextMT_AB_X) : Box("M→T B", TextMT_AB_Y)
        Box("激光中心A", tbLaserCenterM_A) : Box("激光中心B", tbLaserCenterM_B)
        Btn("用以上参数新建对象", BtCreateObject) : Btn("显示对象参数", BtShowObject)
        Btn("按吸头中心更新对象", bt_ChangHeadCenter) : Btn("切换修正按比例(现:是)", bt_IsUseRepairBiLi)
        Head("激光中心 (结果写入激光中心A/B)")
        Box("激光在FD上X", TextBox65) : Box("X轴移动量", TextBox66) : Box("切刀贴附台Y", TextBox67)
        Box("中心距X(CCD)", TextBox68) : Box("中心距Y", TextBox69)
        Btn("求激光中心", Button29)
        Head("角度换算")
        Box("度", tb_Deg2Reg_Deg) : Btn("度→弧度", bt_Deg2Reg) : Box("弧度", tb_Deg2Reg_Reg)
        Box("弧度", tb_Reg2Deg_Reg) : Btn("弧度→度", bt__Reg2Deg) : Box("度", tb_Reg2Deg_Deg)

        Page(TabPage11, "贴附计算")
        Head("Mark1 看任意点的轴坐标")
        Box("Mark1轴X", TextMark1AxisX) : Box("Mark1轴Y", TextMark1AxisY) : Box("Mark1图纸X", TextMark1WL_X) : Box("Mark1图纸Y", TextMark1WL_Y)
        Box("任意点图纸X", TextAnyPointWL_X) : Box("任意点图纸Y", TextAnyPointWL_Y) : Btn("求任意点轴坐标", BtRootMark)
        Box("→ 轴X", TextCCDAnyPointAxis_X) : Box("→ 轴Y", TextCCDAnyPointAxis_Y)
        Head("两Mark (CCD值: Tno 按钮为Tno, T/M 按钮为T)")
        Box("Mark1轴X", TM1_Axis_PositionX) : Box("Mark1轴Y", TM1_Axis_PositionY) : Box("Mark1 CCD X", TM1_CCDup_TnoX) : Box("Mark1 CCD Y", TM1_CCDup_TnoY)
        Box("Mark1图纸X", TMark1_WL_CoordX) : Box("Mark1图纸Y", TMark1_WL_CoordY)
        Box("Mark2轴X", TM2_Axis_PositionX) : Box("Mark2轴Y", TM2_Axis_PositionY) : Box("Mark2 CCD X", TM2_CCDup_TnoX) : Box("Mark2 CCD Y", TM2_CCDup_TnoY)
        Box("Mark2图纸X", TMark2_WL_CoordX) : Box("Mark2图纸Y", TMark2_WL_CoordY)
        Head("贴附点(图纸), 修正, 回拍修正, 取料点 (CCD值: Tno 按钮为Old, T/M 按钮为M)")
        Box("贴附点X", TPastePoint_WL_CoordX) : Box("贴附点Y", TPastePoint_WL_CoordY) : Box("贴附点角度(度)", TPastePoint_WL_CoordA)
        Box("修正X", TPasteRepair_WL_CoordX) : Box("修正Y", TPasteRepair_WL_CoordY) : Box("修正角度(度)", TTPasteRepair_WL_CoordA)
        Box("回拍修正X", TPasteBackSeeRepair_WL_CoordX) : Box("回拍修正Y", TPasteBackSeeRepair_WL_CoordY) : Box("回拍修正角度(度)", TPasteBackSeeRepair_WL_CoordA_Deg)
        Box("取料点CCD X", TTP_TrigPoint_CCD_Old_X) : Box("取料点CCD Y", TTP_TrigPoint_CCD_Old_Y) : Box("取料点角度(弧度)", TTP_TrigPoint_CCD_Old_A)
        Box("当前C轴(度)", T_CurrentAxisC_AngleDeg)
        Head("回拍方式, 计算")
        ComboBox1 = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 200}
        ComboBox1.Items.AddRange({"不回拍", "回拍头中心(带修正)", "回拍FPC中心(带修正)"})
        ComboBox1.SelectedIndex = 0
        Flow.Controls.Add(ComboBox1)
        Btn("JustCAD贴附(Tno)", BtRootPaste) : Btn("JustCAD贴附(T/M)", Button38) : Btn("回拍坐标(Tno)", BtRootBackSee)
        Btn("回拍坐标(T/M)", Button39) : Btn("两Mark距离误差", btTwoMarkLong)
        Box("贴附轴X", TextAxisMoveX) : Box("贴附轴Y", TextAxisMoveY) : Box("贴附角度(度)", TextAxisMoveA)
        Box("胀缩比例", TextBigSmall_Bili) : Box("胀缩(mm)", TextBigSmall_mm)
        Box("JustCAD回拍X", tbJustCADBackSeeX) : Box("JustCAD回拍Y", tbJustCADBackSeeY)
        Box("回拍轴X(Tno)", TextBackSeeAxisCoordX) : Box("回拍轴Y(Tno)", TextBackSeeAxisCoordY) : Box("回拍轴X(T/M)", CCDBackSeeX) : Box("回拍轴Y(T/M)", CCDBackSeeY)
        Head("点到点 PtoP: 拍到的贴附点 (带Mark时另用上面的Mark, 图纸角度, 修正, 取料点)")
        Box("拍照轴X", tb_ccdPastePointAxis_X) : Box("拍照轴Y", tb_ccdPastePointAxis_Y)
        Box("贴附点CCD X", tb_ccdPastePoint_X_Tno) : Box("贴附点CCD Y", tb_ccdPastePoint_Y_Tno) : Box("贴附点角度(弧度)", tb_ccdPastePoint_A_Reg)
        Box("修正X", TPasteRepair_Tno_CoordX) : Box("修正Y", TPasteRepair_Tno_CoordY) : Box("修正角度(度)", TPasteRepair_Tno_Angle_Deg)
        Box("取料点CCD X", tbTP_TrigPoint_CCD_Old_X) : Box("取料点CCD Y", tbTP_TrigPoint_CCD_Old_Y) : Box("取料点角度(弧度)", tbTP_TrigPoint_CCD_Old_A_Reg)
        Box("当前C轴(度)", Tb_CurrentAxisC_AngleDeg)
        Btn("PtoP无Mark(Tno)", Button31) : Btn("PtoP无Mark(T/M)", Button42) : Btn("PtoP带Mark(Tno)", Button40) : Btn("PtoP带Mark(T/M)", Button41)
        Box("无Mark 轴X", tbAxisMoveX) : Box("无Mark 轴Y", tbAxisMoveY) : Box("无Mark 角度(度)", tbAxisMoveA_Deg)
        Box("带Mark 轴X", TextAxisMoveX_PtoP) : Box("带Mark 轴Y", TextAxisMoveY_PtoP) : Box("带Mark 角度(度)", TextAxisMoveA_PtoP)
        Box("带Mark 胀缩比例", TextBigSmall_Bili_PtoP) : Box("带Mark 胀缩(mm)", TextBigSmall_mm_PtoP)
        Box("PtoP回拍X", tbPtP_BackSeeX) : Box("PtoP回拍Y", tbPtP_BackSeeY)
        Box("贴附点Y0 X(M)", PastePointY0_M_X) : Box("贴附点Y0 Y(M)", PastePointY0_M_Y) : Box("方向点Y0 X(M)", PastePointY0Dir_M_X) : Box("方向点Y0 Y(M)", PastePointY0Dir_M_Y)

        Page(TabPage12, "标定")
        Head("下相机 Old→M: 两组 (Old点, 轴坐标)")
        Box("1 Old X", tbDownOldX1) : Box("1 Old Y", tbDownOldY1) : Box("1 轴X", tbDownAxisX1) : Box("1 轴Y", tbDownAxisY1) : Btn("设第1组", Button32)
        Box("2 Old X", tbDownOldX2) : Box("2 Old Y", tbDownOldY2) : Box("2 轴X", tbDownAxisX2) : Box("2 轴Y", tbDownAxisY2) : Btn("设第2组", Button33)
        Btn("求下相机 sin/cos/k", btGetAngleM)
        Box("sin", tbSinM) : Box("cos", tbCosM) : Box("k", tbKvalueM) : Box("误差", tbEorrM) : Box("角度(度)", tbAngleM)
        Head("上相机 Tno→T: 两组 (Tno点, 轴坐标)")
        Box("1 Tno X", tbUpTnoX1) : Box("1 Tno Y", tbUpTnoY1) : Box("1 轴X", tbUpAxisX1) : Box("1 轴Y", tbUpAxisY1) : Btn("设第1组", Button34)
        Box("2 Tno X", tbUpTnoX2) : Box("2 Tno Y", tbUpTnoY2) : Box("2 轴X", tbUpAxisX2) : Box("2 轴Y", tbUpAxisY2) : Btn("设第2组", Button35)
        Btn("求上相机 sin/cos/k", btGetAngleT)
        Box("sin", tbSinT) : Box("cos", tbCosT) : Box("k", tbKvalueT) : Box("误差", tbEorrT) : Box("角度(度)", tbAngleT)
        Head("M→T 的 A/B: 已知点在M中, 拍照轴坐标, 该点在T中")
        Box("M X", tbXYm_X) : Box("M Y", tbXYm_Y) : Box("轴X", tb_CurrentAxis_X) : Box("轴Y", tb_CurrentAxis_Y)
        Box("T X", tb_KnowPoit_InT_X) : Box("T Y", tb_KnowPoit_InT_Y) : Btn("求A/B", Button37) : Box("A", tbMT_A) : Box("B", tbMT_B)
        Head("六点求圆心")
        Box("X1", tb_X1) : Box("Y1", tb_Y1) : Box("X2", tb_X2) : Box("Y2", tb_Y2) : Box("X3", tb_X3) : Box("Y3", tb_Y3)
        Box("X4", tb_X4) : Box("Y4", tb_Y4) : Box("X5", tb_X5) : Box("Y5", tb_Y5) : Box("X6", tb_X6) : Box("Y6", tb_Y6)
        Btn("求圆心", Button36) : Box("圆心X", tbCircleCenter_X) : Box("圆心Y", tbCircleCenter_Y)

        Controls.Add(TabControl3)
        ClientSize = New Size(1120, 720)
        Text = "参数与计算"
    End Sub

    Private Flow As FlowLayoutPanel
    Private Sub Page(ByRef tp As TabPage, ByVal text As String)
        tp = New TabPage(text)
        Flow = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
        tp.Controls.Add(Flow)
        TabControl3.TabPages.Add(tp)
    End Sub
    '占满一行的小标题
    Private Sub Head(ByVal text As String)
        Flow.Controls.Add(New Label With {.Text = text, .Width = 1080, .Height = 18, .ForeColor = Color.Blue})
    End Sub
    '标签和文本框放在同一小块里, 不会被折到两行
    Private Sub Box(ByVal text As String, ByRef tb As TextBox)
        Dim p As New Panel With {.Size = New Size(216, 24)}
        tb = New TextBox With {.Bounds = New Rectangle(124, 0, 90, 20)}
        p.Controls.Add(New Label With {.Text = text, .Bounds = New Rectangle(0, 2, 120, 20), .TextAlign = ContentAlignment.MiddleRight})
        p.Controls.Add(tb)
        Flow.Controls.Add(p)
    End Sub
    Private Sub Btn(ByVal text As String, ByRef bt As Button)
        bt = New Button With {.Text = text, .AutoSize = True}
        Flow.Controls.Add(bt)
    End Sub
End Class
