''' <summary>
''' Declares a two-member enum (Pram_OK, Pram_NG) and a delegate type for callbacks that take one
''' image.
''' </summary>
Public Enum DenChaShuLeiIs
    Pram_OK
    Pram_NG
End Enum
''' <summary>
''' Handlers receive the image through the VisionPro ICogImage interface rather than a concrete
''' image type.
''' </summary>
Public Delegate Sub Finish_GetImageEvent(ByVal OutPutImage As Cognex.VisionPro.ICogImage)
