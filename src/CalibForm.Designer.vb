<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalibForm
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
        Me.CogCalibCheckerboardEditV21 = New Cognex.VisionPro.CalibFix.CogCalibCheckerboardEditV2()
        CType(Me.CogCalibCheckerboardEditV21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CogCalibCheckerboardEditV21
        '
        Me.CogCalibCheckerboardEditV21.Location = New System.Drawing.Point(3, 1)
        Me.CogCalibCheckerboardEditV21.MinimumSize = New System.Drawing.Size(489, 0)
        Me.CogCalibCheckerboardEditV21.Name = "CogCalibCheckerboardEditV21"
        Me.CogCalibCheckerboardEditV21.Size = New System.Drawing.Size(968, 569)
        Me.CogCalibCheckerboardEditV21.SuspendElectricRuns = False
        Me.CogCalibCheckerboardEditV21.TabIndex = 0
        '
        'CalibForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(976, 575)
        Me.Controls.Add(Me.CogCalibCheckerboardEditV21)
        Me.Name = "CalibForm"
        Me.Text = "Form2"
        CType(Me.CogCalibCheckerboardEditV21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CogCalibCheckerboardEditV21 As Cognex.VisionPro.CalibFix.CogCalibCheckerboardEditV2
End Class
