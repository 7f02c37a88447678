' Stand-in for Cognex VisionPro (images): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro

    ''' <summary>An image that the tools and displays take.</summary>
    Public Interface ICogImage
    End Interface

End Namespace
