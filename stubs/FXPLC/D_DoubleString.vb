' Stand-in for the maker's FXPLC library (number kept as text): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>A number held as text, read as Double.</summary>
    Public Class D_DoubleString
        Public ValueString As String

        Public Sub New(ByVal ValueString As String)
            Me.ValueString = ValueString
        End Sub

        Public Function GetValue() As Double
            Return CDbl(ValueString)
        End Function

    End Class

End Namespace
