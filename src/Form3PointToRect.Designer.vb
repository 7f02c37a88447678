<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3PointToRect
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3PointToRect))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.CogRecord3PointToRect = New Cognex.VisionPro.CogRecordDisplay()
        Me.rb3pointDrawRect = New System.Windows.Forms.RadioButton()
        Me.rb3pointDrawCircle = New System.Windows.Forms.RadioButton()
        Me.rb2pointDrawCircle = New System.Windows.Forms.RadioButton()
        Me.btSetOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rb3pointDrawRectBigger = New System.Windows.Forms.RadioButton()
        CType(Me.CogRecord3PointToRect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(764, 5)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(116, 33)
        Me.btCancel.TabIndex = 0
        Me.btCancel.Text = "放弃操作"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'CogRecord3PointToRect
        '
        Me.CogRecord3PointToRect.ColorMapLowerClipColor = System.Drawing.Color.Black
        Me.CogRecord3PointToRect.ColorMapLowerRoiLimit = 0.0R
        Me.CogRecord3PointToRect.ColorMapPredefined = Cognex.VisionPro.Display.CogDisplayColorMapPredefinedConstants.None
        Me.CogRecord3PointToRect.ColorMapUpperClipColor = System.Drawing.Color.Black
        Me.CogRecord3PointToRect.ColorMapUpperRoiLimit = 1.0R
        Me.CogRecord3PointToRect.Location = New System.Drawing.Point(5, 47)
        Me.CogRecord3PointToRect.MouseWheelMode = Cognex.VisionPro.Display.CogDisplayMouseWheelModeConstants.Zoom
        Me.CogRecord3PointToRect.MouseWheelSensitivity = 1.0R
        Me.CogRecord3PointToRect.Name = "CogRecord3PointToRect"
        Me.CogRecord3PointToRect.OcxState = CType(resources.GetObject("CogRecord3PointToRect.OcxState"), System.Windows.Forms.AxHost.State)
        Me.CogRecord3PointToRect.Size = New System.Drawing.Size(889, 629)
        Me.CogRecord3PointToRect.TabIndex = 1
        '
        'rb3pointDrawRect
        '
        Me.rb3pointDrawRect.AutoSize = True
        Me.rb3pointDrawRect.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rb3pointDrawRect.Checked = True
        Me.rb3pointDrawRect.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold)
        Me.rb3pointDrawRect.Location = New System.Drawing.Point(3, 11)
        Me.rb3pointDrawRect.Name = "rb3pointDrawRect"
        Me.rb3pointDrawRect.Size = New System.Drawing.Size(93, 18)
        Me.rb3pointDrawRect.TabIndex = 2
        Me.rb3pointDrawRect.TabStop = True
        Me.rb3pointDrawRect.Text = "3点画矩形"
        Me.rb3pointDrawRect.UseVisualStyleBackColor = False
        '
        'rb3pointDrawCircle
        '
        Me.rb3pointDrawCircle.AutoSize = True
        Me.rb3pointDrawCircle.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rb3pointDrawCircle.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold)
        Me.rb3pointDrawCircle.Location = New System.Drawing.Point(258, 11)
        Me.rb3pointDrawCircle.Name = "rb3pointDrawCircle"
        Me.rb3pointDrawCircle.Size = New System.Drawing.Size(78, 18)
        Me.rb3pointDrawCircle.TabIndex = 3
        Me.rb3pointDrawCircle.TabStop = True
        Me.rb3pointDrawCircle.Text = "3点画圆"
        Me.rb3pointDrawCircle.UseVisualStyleBackColor = False
        '
        'rb2pointDrawCircle
        '
        Me.rb2pointDrawCircle.AutoSize = True
        Me.rb2pointDrawCircle.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rb2pointDrawCircle.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold)
        Me.rb2pointDrawCircle.Location = New System.Drawing.Point(360, 11)
        Me.rb2pointDrawCircle.Name = "rb2pointDrawCircle"
        Me.rb2pointDrawCircle.Size = New System.Drawing.Size(168, 18)
        Me.rb2pointDrawCircle.TabIndex = 4
        Me.rb2pointDrawCircle.TabStop = True
        Me.rb2pointDrawCircle.Text = "两点画圆（圆+半径）"
        Me.rb2pointDrawCircle.UseVisualStyleBackColor = False
        '
        'btSetOK
        '
        Me.btSetOK.Location = New System.Drawing.Point(642, 5)
        Me.btSetOK.Name = "btSetOK"
        Me.btSetOK.Size = New System.Drawing.Size(116, 33)
        Me.btSetOK.TabIndex = 5
        Me.btSetOK.Text = "确定并关闭"
        Me.btSetOK.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel1.Controls.Add(Me.rb3pointDrawRectBigger)
        Me.Panel1.Controls.Add(Me.rb3pointDrawRect)
        Me.Panel1.Controls.Add(Me.btSetOK)
        Me.Panel1.Controls.Add(Me.btCancel)
        Me.Panel1.Controls.Add(Me.rb2pointDrawCircle)
        Me.Panel1.Controls.Add(Me.rb3pointDrawCircle)
        Me.Panel1.Location = New System.Drawing.Point(4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(890, 42)
        Me.Panel1.TabIndex = 6
        '
        'rb3pointDrawRectBigger
        '
        Me.rb3pointDrawRectBigger.AutoSize = True
        Me.rb3pointDrawRectBigger.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rb3pointDrawRectBigger.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Bold)
        Me.rb3pointDrawRectBigger.Location = New System.Drawing.Point(125, 11)
        Me.rb3pointDrawRectBigger.Name = "rb3pointDrawRectBigger"
        Me.rb3pointDrawRectBigger.Size = New System.Drawing.Size(93, 18)
        Me.rb3pointDrawRectBigger.TabIndex = 6
        Me.rb3pointDrawRectBigger.Text = "3点画大矩形"
        Me.rb3pointDrawRectBigger.UseVisualStyleBackColor = False
        '
        'Form3PointToRect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(896, 679)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CogRecord3PointToRect)
        Me.Name = "Form3PointToRect"
        Me.Text = "3点定矩形：等待点击【第1/3】个点"
        CType(Me.CogRecord3PointToRect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Public WithEvents CogRecord3PointToRect As Cognex.VisionPro.CogRecordDisplay
    Friend WithEvents rb3pointDrawRect As System.Windows.Forms.RadioButton
    Friend WithEvents rb3pointDrawCircle As System.Windows.Forms.RadioButton
    Friend WithEvents rb2pointDrawCircle As System.Windows.Forms.RadioButton
    Friend WithEvents btSetOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rb3pointDrawRectBigger As System.Windows.Forms.RadioButton
End Class
