' Stand-in for the maker's FXPLC library (panel control): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>A plain panel.</summary>
    Public Class PanelBZ
        Inherits System.Windows.Forms.Panel
    End Class

End Namespace
