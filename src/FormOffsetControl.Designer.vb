Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOffsetControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

        Me.pnelMoveRecordBt = New System.Windows.Forms.Panel()
        Me.btHide = New System.Windows.Forms.Button()
        Me.bt_BiggerUD = New System.Windows.Forms.Button()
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
        Me.pnelMoveRecordBt.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnelMoveRecordBt
        '
        Me.pnelMoveRecordBt.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnelMoveRecordBt.Controls.Add(Me.btHide)
        Me.pnelMoveRecordBt.Controls.Add(Me.bt_BiggerUD)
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
        Me.pnelMoveRecordBt.Location = New System.Drawing.Point(1, 1)
        Me.pnelMoveRecordBt.Name = "pnelMoveRecordBt"
        Me.pnelMoveRecordBt.Size = New System.Drawing.Size(215, 80)
        Me.pnelMoveRecordBt.TabIndex = 243
        '
        'btHide
        '
        Me.btHide.Font = New System.Drawing.Font("宋体", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btHide.ForeColor = System.Drawing.Color.Red
        Me.btHide.Location = New System.Drawing.Point(172, 0)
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
        'FormOffsetControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Controls.Add(Me.pnelMoveRecordBt)
        Me.Name = "FormOffsetControl"
        Me.Size = New System.Drawing.Size(194, 62)
        Me.pnelMoveRecordBt.ResumeLayout(False)
        Me.pnelMoveRecordBt.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnelMoveRecordBt As System.Windows.Forms.Panel
    Friend WithEvents btHide As System.Windows.Forms.Button
    Friend WithEvents bt_BiggerUD As System.Windows.Forms.Button
    Friend WithEvents bt_SmallerUD As System.Windows.Forms.Button
    Friend WithEvents bt_BiggerRL As System.Windows.Forms.Button
    Friend WithEvents bt_SmallerLR As System.Windows.Forms.Button
    Friend WithEvents rb100 As System.Windows.Forms.RadioButton
    Friend WithEvents rb005 As System.Windows.Forms.RadioButton
    Friend WithEvents rb001 As System.Windows.Forms.RadioButton
    Friend WithEvents bt_DRL As System.Windows.Forms.Button
    Friend WithEvents bt_DLR As System.Windows.Forms.Button
    Friend WithEvents btDown As System.Windows.Forms.Button
    Friend WithEvents btUp As System.Windows.Forms.Button
    Friend WithEvents btRight As System.Windows.Forms.Button
    Friend WithEvents btLeft As System.Windows.Forms.Button

End Class
