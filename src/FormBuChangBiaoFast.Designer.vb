<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBuChangBiaoFast
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlConvert = New System.Windows.Forms.Panel()
        Me.tbX = New System.Windows.Forms.TextBox()
        Me.tbY = New System.Windows.Forms.TextBox()
        Me.cbShowCalib = New System.Windows.Forms.CheckBox()
        Me.btNG2OK = New System.Windows.Forms.Button()
        Me.btOK2NG = New System.Windows.Forms.Button()
        Me.lbResult = New System.Windows.Forms.Label()
        Me.tbStepX = New System.Windows.Forms.TextBox()
        Me.tbStepY = New System.Windows.Forms.TextBox()
        Me.btTestNG2OK = New System.Windows.Forms.Button()
        Me.btTestOK2NG = New System.Windows.Forms.Button()
        Me.btOutPut2D = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.pnlConvert.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlConvert
        '
        Me.pnlConvert.Controls.Add(Me.btTestOK2NG)
        Me.pnlConvert.Controls.Add(Me.btTestNG2OK)
        Me.pnlConvert.Controls.Add(Me.tbStepY)
        Me.pnlConvert.Controls.Add(Me.tbStepX)
        Me.pnlConvert.Controls.Add(Me.lbResult)
        Me.pnlConvert.Controls.Add(Me.btOK2NG)
        Me.pnlConvert.Controls.Add(Me.btNG2OK)
        Me.pnlConvert.Controls.Add(Me.cbShowCalib)
        Me.pnlConvert.Controls.Add(Me.tbY)
        Me.pnlConvert.Controls.Add(Me.tbX)
        Me.pnlConvert.Location = New System.Drawing.Point(12, 12)
        Me.pnlConvert.Name = "pnlConvert"
        Me.pnlConvert.Size = New System.Drawing.Size(360, 100)
        Me.pnlConvert.TabIndex = 0
        '
        'tbX
        '
        Me.tbX.Location = New System.Drawing.Point(3, 3)
        Me.tbX.Name = "tbX"
        Me.tbX.Size = New System.Drawing.Size(80, 21)
        Me.tbX.TabIndex = 1
        Me.tbX.Text = "100"
        '
        'tbY
        '
        Me.tbY.Location = New System.Drawing.Point(89, 3)
        Me.tbY.Name = "tbY"
        Me.tbY.Size = New System.Drawing.Size(80, 21)
        Me.tbY.TabIndex = 2
        Me.tbY.Text = "50"
        '
        'cbShowCalib
        '
        Me.cbShowCalib.AutoSize = True
        Me.cbShowCalib.Location = New System.Drawing.Point(175, 5)
        Me.cbShowCalib.Name = "cbShowCalib"
        Me.cbShowCalib.Size = New System.Drawing.Size(72, 16)
        Me.cbShowCalib.TabIndex = 3
        Me.cbShowCalib.Text = "显示矫正"
        Me.cbShowCalib.UseVisualStyleBackColor = True
        '
        'btNG2OK
        '
        Me.btNG2OK.Location = New System.Drawing.Point(3, 30)
        Me.btNG2OK.Name = "btNG2OK"
        Me.btNG2OK.Size = New System.Drawing.Size(80, 23)
        Me.btNG2OK.TabIndex = 4
        Me.btNG2OK.Text = "NG→OK"
        Me.btNG2OK.UseVisualStyleBackColor = True
        '
        'btOK2NG
        '
        Me.btOK2NG.Location = New System.Drawing.Point(89, 30)
        Me.btOK2NG.Name = "btOK2NG"
        Me.btOK2NG.Size = New System.Drawing.Size(80, 23)
        Me.btOK2NG.TabIndex = 5
        Me.btOK2NG.Text = "OK→NG"
        Me.btOK2NG.UseVisualStyleBackColor = True
        '
        'lbResult
        '
        Me.lbResult.AutoSize = True
        Me.lbResult.Location = New System.Drawing.Point(175, 35)
        Me.lbResult.Name = "lbResult"
        Me.lbResult.Size = New System.Drawing.Size(0, 12)
        Me.lbResult.TabIndex = 6
        Me.lbResult.Text = ""
        '
        'tbStepX
        '
        Me.tbStepX.Location = New System.Drawing.Point(3, 70)
        Me.tbStepX.Name = "tbStepX"
        Me.tbStepX.Size = New System.Drawing.Size(80, 21)
        Me.tbStepX.TabIndex = 7
        Me.tbStepX.Text = "1"
        '
        'tbStepY
        '
        Me.tbStepY.Location = New System.Drawing.Point(89, 70)
        Me.tbStepY.Name = "tbStepY"
        Me.tbStepY.Size = New System.Drawing.Size(80, 21)
        Me.tbStepY.TabIndex = 8
        Me.tbStepY.Text = "1"
        '
        'btTestNG2OK
        '
        Me.btTestNG2OK.Location = New System.Drawing.Point(175, 68)
        Me.btTestNG2OK.Name = "btTestNG2OK"
        Me.btTestNG2OK.Size = New System.Drawing.Size(85, 23)
        Me.btTestNG2OK.TabIndex = 9
        Me.btTestNG2OK.Text = "全测NG→OK"
        Me.btTestNG2OK.UseVisualStyleBackColor = True
        '
        'btTestOK2NG
        '
        Me.btTestOK2NG.Location = New System.Drawing.Point(266, 68)
        Me.btTestOK2NG.Name = "btTestOK2NG"
        Me.btTestOK2NG.Size = New System.Drawing.Size(85, 23)
        Me.btTestOK2NG.TabIndex = 10
        Me.btTestOK2NG.Text = "全测OK→NG"
        Me.btTestOK2NG.UseVisualStyleBackColor = True
        '
        'btOutPut2D
        '
        Me.btOutPut2D.Location = New System.Drawing.Point(12, 118)
        Me.btOutPut2D.Name = "btOutPut2D"
        Me.btOutPut2D.Size = New System.Drawing.Size(100, 23)
        Me.btOutPut2D.TabIndex = 11
        Me.btOutPut2D.Text = "二维补偿表"
        Me.btOutPut2D.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(12, 147)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(360, 292)
        Me.ListBox1.TabIndex = 12
        '
        'FormBuChangBiaoFast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 451)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.btOutPut2D)
        Me.Controls.Add(Me.pnlConvert)
        Me.Name = "FormBuChangBiaoFast"
        Me.Text = "快速补偿表测试"
        Me.pnlConvert.ResumeLayout(False)
        Me.pnlConvert.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlConvert As System.Windows.Forms.Panel
    Friend WithEvents tbX As System.Windows.Forms.TextBox
    Friend WithEvents tbY As System.Windows.Forms.TextBox
    Friend WithEvents cbShowCalib As System.Windows.Forms.CheckBox
    Friend WithEvents btNG2OK As System.Windows.Forms.Button
    Friend WithEvents btOK2NG As System.Windows.Forms.Button
    Friend WithEvents lbResult As System.Windows.Forms.Label
    Friend WithEvents tbStepX As System.Windows.Forms.TextBox
    Friend WithEvents tbStepY As System.Windows.Forms.TextBox
    Friend WithEvents btTestNG2OK As System.Windows.Forms.Button
    Friend WithEvents btTestOK2NG As System.Windows.Forms.Button
    Friend WithEvents btOutPut2D As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
End Class
