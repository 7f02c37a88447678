' Stand-in for the maker's FXPLC library (registration / licence check): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    Public Class RegEditeT

        ''' <summary>The licence check. No registration exists here, so it always answers False.</summary>
        Public Shared Function ReadRegeditIsOk() As Boolean
            Return False
        End Function

    End Class

End Namespace
