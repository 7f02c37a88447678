Imports Cognex.VisionPro.CalibFix
Public Class CalibForm
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' ByRef is not needed to share the tool with the editor, because the parameter is never
    ''' reassigned.
    ''' </summary>
    Public Sub New(ByRef CalibObject As CogCalibCheckerboardTool)
        ' This call is required by the designer.
        InitializeComponent()
        CogCalibCheckerboardEditV21.Subject = CalibObject
    End Sub

    ''' <summary>
    ''' This lets one open form switch to another checkerboard tool.
    ''' </summary>
    Public Sub SetCalibToll(ByRef CalibObject As CogCalibCheckerboardTool)
        CogCalibCheckerboardEditV21.Subject = CalibObject
    End Sub

End Class
