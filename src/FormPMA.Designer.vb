<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPMA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CogPMAlignEditV21 = New Cognex.VisionPro.PMAlign.CogPMAlignEditV2()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.CogPMAlignEditV21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CogPMAlignEditV21
        '
        Me.CogPMAlignEditV21.Location = New System.Drawing.Point(5, 2)
        Me.CogPMAlignEditV21.MinimumSize = New System.Drawing.Size(489, 0)
        Me.CogPMAlignEditV21.Name = "CogPMAlignEditV21"
        Me.CogPMAlignEditV21.Size = New System.Drawing.Size(950, 422)
        Me.CogPMAlignEditV21.SuspendElectricRuns = False
        Me.CogPMAlignEditV21.TabIndex = 26
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(385, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 31)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "清零原点"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'FormPMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 431)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CogPMAlignEditV21)
        Me.Name = "FormPMA"
        Me.Text = "高级设置窗口"
        CType(Me.CogPMAlignEditV21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CogPMAlignEditV21 As Cognex.VisionPro.PMAlign.CogPMAlignEditV2
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
