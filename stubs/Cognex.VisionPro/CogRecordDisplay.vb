' Stand-in for Cognex VisionPro (record display control): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro

    ''' <summary>The display control that shows an image with its graphics.</summary>
    Public Class CogRecordDisplay
        Inherits System.Windows.Forms.UserControl
    End Class

End Namespace
