' Stand-in for the maker's FXPLC library (row x column grid walker): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>Walks every cell of a rows x columns grid, row by row, numbered from 1: Point(row, column).</summary>
    Public Class Get2DPoint
        Private RowCounts As Integer
        Private ColCounts As Integer
        Private DoneCounts As Integer

        Public Sub New(ByVal RowCounts As Integer, ByVal ColCounts As Integer)
            Me.RowCounts = RowCounts
            Me.ColCounts = ColCounts
        End Sub

        Public ReadOnly Property IsFinish As Boolean
            Get
                Return DoneCounts >= RowCounts * ColCounts
            End Get
        End Property

        Public ReadOnly Property GetCurrentPcs_GetPcsBeforeAdd As Point
            Get
                Return New Point(DoneCounts \ ColCounts + 1, DoneCounts Mod ColCounts + 1)
            End Get
        End Property

        ''' <summary>Moves to the next cell and gives back the one before.</summary>
        Public Function AddOne_GetPcsBeforeAdd() As Point
            AddOne_GetPcsBeforeAdd = GetCurrentPcs_GetPcsBeforeAdd
            DoneCounts += 1
        End Function

    End Class

End Namespace
