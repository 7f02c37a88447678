' Stand-in for the maker's FXPLC library (group box control): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>A plain group box.</summary>
    Public Class GroupBoxBZ
        Inherits System.Windows.Forms.GroupBox
    End Class

End Namespace
