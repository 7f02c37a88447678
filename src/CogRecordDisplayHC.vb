' Extends the VisionPro record display with two designer-visible properties, a big-button flag and
' an integer, each kept in its own private backing field. On creation the control only runs the
' base display's creation logic.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.Display
Public Class CogRecordDisplayHC
    Inherits CogRecordDisplay
    Private IsShowBigButton As Boolean

    Property HC_BigButtom As Boolean '是否显示大按钮
        Get
            Return IsShowBigButton
        End Get
        Set(ByVal value As Boolean)
            IsShowBigButton = value
        End Set
    End Property

    Private newPropertyValue As Integer
    <System.ComponentModel.ReadOnlyAttribute(False)> _
    Public Property HC_NewProperty() As Integer
        Get
            Return newPropertyValue
        End Get
        Set(ByVal value As Integer)
            newPropertyValue = value
        End Set
    End Property


    Protected Overrides Sub OnCreateControl()
        Call MyBase.OnCreateControl()
    End Sub


End Class
