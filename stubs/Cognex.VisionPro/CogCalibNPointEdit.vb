' Stand-in for Cognex VisionPro (N-point calibration edit control): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro.CalibFix

    ''' <summary>Shows the point pairs of its Subject's calibration, one row a pair.</summary>
    Public Class CogCalibNPointToNPointEditV2
        Inherits DataGridView
        Private _Subject As CogCalibNPointToNPointTool

        Public Sub New()
            [ReadOnly] = True
            AllowUserToAddRows = False
        End Sub

        Public Property Subject As CogCalibNPointToNPointTool
            Get
                Return _Subject
            End Get
            Set(value As CogCalibNPointToNPointTool)
                _Subject = value
                Dim t As New System.Data.DataTable
                For Each h In {"Uncalibrated X", "Uncalibrated Y", "Raw calibrated X", "Raw calibrated Y"}
                    t.Columns.Add(h, GetType(Double))
                Next
                For i = 0 To If(value Is Nothing, 0, value.Calibration.NumPoints) - 1
                    Dim p = value.Calibration.pts
                    t.Rows.Add(p(0)(i), p(1)(i), p(2)(i), p(3)(i))
                Next
                DataSource = t
            End Set
        End Property
    End Class

End Namespace
