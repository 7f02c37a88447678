<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_CalibNPToNP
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
        Me.HC_DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CogCalibNPointToNPointEditV21 = New Cognex.VisionPro.CalibFix.CogCalibNPointToNPointEditV2()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.HC_DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CogCalibNPointToNPointEditV21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HC_DataGridView1
        '
        Me.HC_DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.HC_DataGridView1.Name = "HC_DataGridView1"
        Me.HC_DataGridView1.Size = New System.Drawing.Size(420, 460)
        Me.HC_DataGridView1.TabIndex = 0
        '
        'CogCalibNPointToNPointEditV21
        '
        Me.CogCalibNPointToNPointEditV21.Location = New System.Drawing.Point(444, 12)
        Me.CogCalibNPointToNPointEditV21.Name = "CogCalibNPointToNPointEditV21"
        Me.CogCalibNPointToNPointEditV21.Size = New System.Drawing.Size(440, 160)
        Me.CogCalibNPointToNPointEditV21.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(444, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Label1"
        '
        'Form_CalibNPToNP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(896, 484)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CogCalibNPointToNPointEditV21)
        Me.Controls.Add(Me.HC_DataGridView1)
        Me.Name = "Form_CalibNPToNP"
        Me.Text = "补偿表矫正"
        CType(Me.HC_DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CogCalibNPointToNPointEditV21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HC_DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CogCalibNPointToNPointEditV21 As Cognex.VisionPro.CalibFix.CogCalibNPointToNPointEditV2
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
