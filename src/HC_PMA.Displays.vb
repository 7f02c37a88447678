Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports ZXing 'ZXing.dll
Imports ZXing.Common 'ZXing.dll
Imports System.Runtime.InteropServices 'Windows API
Imports Cognex.VisionPro.Caliper

Partial Public Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Public, so code outside the assembly can reach this display directly; assigning a new
    ''' instance moves any Handles-bound handlers onto it.
    ''' </summary>
    Public WithEvents CogDisplayTrain As Cognex.VisionPro.CogRecordDisplay
    Public WithEvents CogRecordDisplayInput As Cognex.VisionPro.CogRecordDisplay
    ''' <summary>
    ''' Public, so outside code can read or set this check box as well as the user.
    ''' </summary>
    Public WithEvents chebAutoImage As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Declared WithEvents, so assigning a new transform detaches Handles-bound handlers from the
    ''' old object and attaches them to the new one.
    ''' </summary>
    Public WithEvents TrainOriginIn As CogTransform2DLinear             'set training image origin as input image therefore it can't be run
End Class
