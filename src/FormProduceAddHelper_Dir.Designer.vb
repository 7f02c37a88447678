<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProduceAddHelper_Dir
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。它的修改方法是使用
    '代码编辑器修改。不要使用那些能被代码编辑器修改的操作。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btNG = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.tbCopyXYCounts = New System.Windows.Forms.NumericUpDown()
        Me.tbCopyBaseNumber = New System.Windows.Forms.NumericUpDown()
        CType(Me.tbCopyXYCounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbCopyBaseNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 50)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 14)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "组"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 15)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 14)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "基准点序号："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 50)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 14)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "复制添加组个数："
        '
        'btNG
        '
        Me.btNG.Location = New System.Drawing.Point(9, 98)
        Me.btNG.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btNG.Name = "btNG"
        Me.btNG.Size = New System.Drawing.Size(115, 43)
        Me.btNG.TabIndex = 48
        Me.btNG.Text = "放 弃"
        Me.btNG.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(137, 98)
        Me.btOK.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(115, 43)
        Me.btOK.TabIndex = 48
        Me.btOK.Text = "确定生成"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'tbCopyXYCounts
        '
        Me.tbCopyXYCounts.Location = New System.Drawing.Point(137, 45)
        Me.tbCopyXYCounts.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbCopyXYCounts.Name = "tbCopyXYCounts"
        Me.tbCopyXYCounts.Size = New System.Drawing.Size(71, 23)
        Me.tbCopyXYCounts.TabIndex = 49
        Me.tbCopyXYCounts.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tbCopyBaseNumber
        '
        Me.tbCopyBaseNumber.Location = New System.Drawing.Point(107, 11)
        Me.tbCopyBaseNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbCopyBaseNumber.Name = "tbCopyBaseNumber"
        Me.tbCopyBaseNumber.Size = New System.Drawing.Size(71, 23)
        Me.tbCopyBaseNumber.TabIndex = 49
        Me.tbCopyBaseNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FormProduceAddHelper_Dir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(272, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.tbCopyBaseNumber)
        Me.Controls.Add(Me.tbCopyXYCounts)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btNG)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "FormProduceAddHelper_Dir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "请设置阵列参数"
        CType(Me.tbCopyXYCounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbCopyBaseNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btNG As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents tbCopyXYCounts As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbCopyBaseNumber As System.Windows.Forms.NumericUpDown
End Class
