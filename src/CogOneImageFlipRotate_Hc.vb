''' <summary>
''' Wraps a VisionPro one-image tool whose operator list holds one flip/rotate operator, inserted at
''' position 0 by the constructor. Each call gives that shared operator the input image and
''' operation, runs the tool, puts the run-status message in ErrMsg on error (empty otherwise), and
''' returns the tool's output image.
''' </summary>
Public Class CogOneImageFlipRotate_Hc
    Dim CogOneImageTool As New Cognex.VisionPro.ImageProcessing.CogIPOneImageTool
    Dim CogIPOneImageFlipRotate_Inside As New Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotate
    Sub New()
        CogOneImageTool.Operators.Insert(CogIPOneImageFlipRotate_Inside, 0)
    End Sub
    Public Function GetFlipRotateImage(ByVal InputImage As Cognex.VisionPro.ICogImage, ByVal OperationInPixelSpace As Cognex.VisionPro.ImageProcessing.CogIPOneImageFlipRotateOperationConstants, Optional ByRef ErrMsg As String = "") As Cognex.VisionPro.ICogImage
        CogOneImageTool.InputImage = InputImage
        CogIPOneImageFlipRotate_Inside.OperationInPixelSpace = OperationInPixelSpace
        CogOneImageTool.Run()
        If CogOneImageTool.RunStatus.Result = Cognex.VisionPro.CogToolResultConstants.Error Then
            ErrMsg = CogOneImageTool.RunStatus.Message
        Else
            ErrMsg = ""
        End If
        Return CogOneImageTool.OutputImage
    End Function
End Class
