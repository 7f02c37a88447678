' Hosts a PMAlign edit control on a form; the tool passed to the constructor or SetCalibToll
' becomes the control's Subject for editing.
Imports Cognex.VisionPro.PMAlign
Public Class PMAForm
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByRef CalibObject As CogPMAlignTool)
        ' This call is required by the designer.
        InitializeComponent()
        CogPMAlignEditV21.Subject = CalibObject
    End Sub

    Public Sub SetCalibToll(ByRef CalibObject As CogPMAlignTool)
        CogPMAlignEditV21.Subject = CalibObject
    End Sub

    Private Sub PMAForm_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
End Class
