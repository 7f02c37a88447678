' Stand-in for the maker's FXPLC library (licence check): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>Stands in for the maker's licence check; no licence exists here, so it never passes.</summary>
    Public Class RegEditeT

        Public Shared Function ReadRegeditIsOk() As Boolean
            Return False
        End Function

    End Class

End Namespace
