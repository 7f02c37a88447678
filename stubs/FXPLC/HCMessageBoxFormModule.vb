' Stand-in for the maker's FXPLC library (message box module): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    Public Module HCMessageBoxFormModule

        ''' <summary>The library's message box.</summary>
        Public Class MessageBoxHC

            ''' <summary>Shows the message under the title; the flag is kept by callers as True.</summary>
            Public Shared Sub show(ByVal message As String, ByVal title As String, ByVal flag As Boolean)
                MessageBox.Show(message, title)
            End Sub

        End Class

    End Module

End Namespace
