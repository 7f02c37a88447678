' Draws the first pattern-matching result's graphics onto a record display under one named group
' as a fixed, non-interactive shape. It can first remove that group's earlier drawing.
Imports FXPLC.D_DoubleString
Imports CalneRen.OtherFunction.PMAResultsInverseModle
Imports System.Windows.Forms
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Public Module PMA_Control

    Public Sub AddRecordPMA(ByVal PMA_Soure As CogPMAlignTool,
                            ByVal DisplaysObject As CogRecordDisplay,
                            ByVal IsDeleteOld As Boolean,
                            ByVal IsAddSearchRegion As Boolean)
        ' Old graphics are removed before the result checks, so with IsDeleteOld a missing result
        ' still clears the display. Without it, each call adds another shape under the same group
        ' name.
        If IsDeleteOld = True Then
            DeleteRecord(DisplaysObject, "PMA_Record_AddRecordPMA")
        End If

        If PMA_Soure Is Nothing Then Exit Sub
        If PMA_Soure.Results Is Nothing Then Exit Sub
        If PMA_Soure.Results.Count < 1 Then Exit Sub
        Dim tmpRecord As CogCompositeShape
        If IsAddSearchRegion = True Then
            tmpRecord = PMA_Soure.Results(0).CreateResultGraphics(CType(114, CogPMAlignResultGraphicConstants))
        Else
            tmpRecord = PMA_Soure.Results(0).CreateResultGraphics(CType(82, CogPMAlignResultGraphicConstants))
        End If

        tmpRecord.Interactive = False
        tmpRecord.GraphicDOFEnable = CogCompositeShapeDOFConstants.None
        DisplaysObject.InteractiveGraphics.Add(tmpRecord, "PMA_Record_AddRecordPMA", True)
    End Sub

    Private Sub DeleteRecord(ByVal DisplaysObject As CogRecordDisplay, ByVal RecordGroundName As String)
        ' The group is removed only when FindItem reports it present, that is, when the index is
        ' not -1.
        Dim index As Integer = DisplaysObject.InteractiveGraphics.FindItem(RecordGroundName, CType(1, Cognex.VisionPro.Display.CogDisplayZOrderConstants))
        If index = -1 Then Exit Sub
        DisplaysObject.InteractiveGraphics.Remove(RecordGroundName)
    End Sub

End Module
