<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTrainImageMask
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
        Me.CogImageMaskEditV21 = New Cognex.VisionPro.CogImageMaskEditV2()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.btDrawMaskShape = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CogImageMaskEditV21
        '
        Me.CogImageMaskEditV21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CogImageMaskEditV21.Location = New System.Drawing.Point(0, 0)
        Me.CogImageMaskEditV21.Name = "CogImageMaskEditV21"
        Me.CogImageMaskEditV21.Size = New System.Drawing.Size(847, 704)
        Me.CogImageMaskEditV21.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(623, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(71, 44)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "隐藏"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(777, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(71, 44)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "显示"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(710, 12)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(61, 21)
        Me.NumericUpDown1.TabIndex = 3
        Me.NumericUpDown1.Visible = False
        '
        'btDrawMaskShape
        '
        Me.btDrawMaskShape.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btDrawMaskShape.Location = New System.Drawing.Point(487, 6)
        Me.btDrawMaskShape.Name = "btDrawMaskShape"
        Me.btDrawMaskShape.Size = New System.Drawing.Size(100, 37)
        Me.btDrawMaskShape.TabIndex = 105
        Me.btDrawMaskShape.Text = "手绘区域"
        Me.btDrawMaskShape.UseVisualStyleBackColor = True
        '
        'FormTrainImageMask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 704)
        Me.Controls.Add(Me.btDrawMaskShape)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CogImageMaskEditV21)
        Me.Name = "FormTrainImageMask"
        Me.Text = "训练图片图像掩膜窗口"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CogImageMaskEditV21 As Cognex.VisionPro.CogImageMaskEditV2
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents btDrawMaskShape As System.Windows.Forms.Button
End Class
