Imports Cognex.VisionPro

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RetangleControl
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
        Me.components = New System.ComponentModel.Container()
        Me.rb10 = New System.Windows.Forms.RadioButton()
        Me.rb05 = New System.Windows.Forms.RadioButton()
        Me.rb01 = New System.Windows.Forms.RadioButton()
        Me.btDown = New System.Windows.Forms.Button()
        Me.btUp = New System.Windows.Forms.Button()
        Me.btRight = New System.Windows.Forms.Button()
        Me.btLeft = New System.Windows.Forms.Button()
        Me.rb50 = New System.Windows.Forms.RadioButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'rb10
        '
        Me.rb10.AutoSize = True
        Me.rb10.Checked = True
        Me.rb10.Location = New System.Drawing.Point(78, 24)
        Me.rb10.Name = "rb10"
        Me.rb10.Size = New System.Drawing.Size(29, 16)
        Me.rb10.TabIndex = 242
        Me.rb10.TabStop = True
        Me.rb10.Text = "1"
        Me.rb10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb10.UseVisualStyleBackColor = True
        '
        'rb05
        '
        Me.rb05.AutoSize = True
        Me.rb05.Location = New System.Drawing.Point(78, 41)
        Me.rb05.Name = "rb05"
        Me.rb05.Size = New System.Drawing.Size(41, 16)
        Me.rb05.TabIndex = 242
        Me.rb05.Text = "0.5"
        Me.rb05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb05.UseVisualStyleBackColor = True
        '
        'rb01
        '
        Me.rb01.AutoSize = True
        Me.rb01.Location = New System.Drawing.Point(78, 58)
        Me.rb01.Name = "rb01"
        Me.rb01.Size = New System.Drawing.Size(41, 16)
        Me.rb01.TabIndex = 242
        Me.rb01.Text = "0.1"
        Me.rb01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb01.UseVisualStyleBackColor = True
        '
        'btDown
        '
        Me.btDown.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btDown.Location = New System.Drawing.Point(23, 60)
        Me.btDown.Name = "btDown"
        Me.btDown.Size = New System.Drawing.Size(27, 24)
        Me.btDown.TabIndex = 239
        Me.btDown.Text = "↓"
        Me.btDown.UseVisualStyleBackColor = True
        '
        'btUp
        '
        Me.btUp.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btUp.Location = New System.Drawing.Point(23, -1)
        Me.btUp.Name = "btUp"
        Me.btUp.Size = New System.Drawing.Size(27, 24)
        Me.btUp.TabIndex = 238
        Me.btUp.Text = "↑"
        Me.btUp.UseVisualStyleBackColor = True
        '
        'btRight
        '
        Me.btRight.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btRight.Location = New System.Drawing.Point(45, 28)
        Me.btRight.Name = "btRight"
        Me.btRight.Size = New System.Drawing.Size(27, 24)
        Me.btRight.TabIndex = 237
        Me.btRight.Text = "→"
        Me.btRight.UseVisualStyleBackColor = True
        '
        'btLeft
        '
        Me.btLeft.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btLeft.Location = New System.Drawing.Point(3, 28)
        Me.btLeft.Name = "btLeft"
        Me.btLeft.Size = New System.Drawing.Size(27, 24)
        Me.btLeft.TabIndex = 236
        Me.btLeft.Text = "←"
        Me.btLeft.UseVisualStyleBackColor = True
        '
        'rb50
        '
        Me.rb50.AutoSize = True
        Me.rb50.Location = New System.Drawing.Point(78, 7)
        Me.rb50.Name = "rb50"
        Me.rb50.Size = New System.Drawing.Size(29, 16)
        Me.rb50.TabIndex = 243
        Me.rb50.Text = "5"
        Me.rb50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb50.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 700
        '
        'RetangleControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Cyan
        Me.Controls.Add(Me.rb50)
        Me.Controls.Add(Me.rb10)
        Me.Controls.Add(Me.rb05)
        Me.Controls.Add(Me.btLeft)
        Me.Controls.Add(Me.rb01)
        Me.Controls.Add(Me.btRight)
        Me.Controls.Add(Me.btDown)
        Me.Controls.Add(Me.btUp)
        Me.Name = "RetangleControl"
        Me.Size = New System.Drawing.Size(118, 88)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rb10 As System.Windows.Forms.RadioButton
    Friend WithEvents rb05 As System.Windows.Forms.RadioButton
    Friend WithEvents rb01 As System.Windows.Forms.RadioButton
    Friend WithEvents btDown As System.Windows.Forms.Button
    Friend WithEvents btUp As System.Windows.Forms.Button
    Friend WithEvents btRight As System.Windows.Forms.Button
    Friend WithEvents btLeft As System.Windows.Forms.Button
    Friend WithEvents rb50 As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
