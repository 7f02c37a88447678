<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMAForm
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
        Me.CogPMAlignEditV21 = New Cognex.VisionPro.PMAlign.CogPMAlignEditV2()
        CType(Me.CogPMAlignEditV21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CogPMAlignEditV21
        '
        Me.CogPMAlignEditV21.Location = New System.Drawing.Point(4, 2)
        Me.CogPMAlignEditV21.MinimumSize = New System.Drawing.Size(489, 0)
        Me.CogPMAlignEditV21.Name = "CogPMAlignEditV21"
        Me.CogPMAlignEditV21.Size = New System.Drawing.Size(903, 439)
        Me.CogPMAlignEditV21.SuspendElectricRuns = False
        Me.CogPMAlignEditV21.TabIndex = 1
        '
        'PMAForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 504)
        Me.Controls.Add(Me.CogPMAlignEditV21)
        Me.Name = "PMAForm"
        Me.Text = "Form3"
        CType(Me.CogPMAlignEditV21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CogPMAlignEditV21 As Cognex.VisionPro.PMAlign.CogPMAlignEditV2
End Class
