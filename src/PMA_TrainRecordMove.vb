' Runs a PMAlign tool on its own trained pattern image and draws the result graphic as an
' interactive record on a display, placed so the found pattern point lands on a requested
' coordinate. The record can be scaled and mirrored. If no match is found, any earlier record is
' removed and a text label is shown instead; a later successful call removes that label. Records
' and labels are tracked by fixed group names, so each call replaces the previous graphic rather
' than stacking a new one.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.ToolGroup
Imports Cognex.VisionPro.ImageFile
Public Class PMA_TrainRecordMove
    ''' <summary>
    ''' The record graphic from the latest successful call; it is replaced on every successful run.
    ''' </summary>
    Public tmpRecord As CogCompositeShape
    Dim CogTransform2DLinear_Object As CogTransform2DLinear
    ''' <summary>
    ''' Filled by each successful run with the found pattern position; the angle is in degrees.
    ''' </summary>
    Dim PMA_ResultXYA_deg As New Coord_T_Coord.Coord_XYA '获取到的PMA坐标，带标定的，角度为°

    ''' <summary>将PMA Pattern添加到显示的组合图形中</summary>
    ''' <param name="PMA_Soure">提取训练图形的PMA工具</param>
    ''' <param name="DisplaysObject">用于显示PMA定位结果的显示控件</param>
    ''' <param name="OutPutInverseModle_In">输出数据坐标的校正模式</param>
    Public Sub MovePmaTrainRecordToDisplay(ByVal PMA_Soure As CogPMAlignTool, _
                                            ByVal OutPutInverseModle_In As OtherFunction.PMAResultsInverseModle, _
                                            ByVal DisplaysObject As CogRecordDisplay, _
                                            ByVal IsFitDisplays As Boolean, _
                                            ByVal NewPoint_Deg As Coord_T_Coord.Coord_XYA, _
                                            ByVal RecordScale As FXPLC.D_DoubleString, _
                                            ByVal IsRecordInvent As Boolean, _
                                            ByVal GraphicDOFEnable_In As CogCompositeShapeDOFConstants)
        Dim PMA0 As New CogPMAlignTool(PMA_Soure)
        If IsNothing(PMA0) Then Exit Sub
        ' The search runs on the pattern's own train image, and the search region is cleared so
        ' the whole image is searched.
        PMA0.InputImage = PMA0.Pattern.TrainImage
        PMA0.SearchRegion = Nothing
        PMA0.Run()
        If IsNothing(PMA0.Results) Then PMA0.Dispose() : Exit Sub

        ' No match: the old record is removed and the warning label is drawn with CoordY 10 and
        ' CoordX 30. With the 8-character text, the label's X is 8*6+30+5 = 83.
        If (PMA0.Results.Count < 1) Then
            DeleteRecord(DisplaysObject, "PMA_TrainRecordMove")

            SetDisText("未找到匹配特征！", DisplaysObject, "SetDisTextcogLable", 10, 30)
            PMA0.Dispose()
            Exit Sub
        End If

        DeleteText(DisplaysObject, "SetDisTextcogLable")

        Dim Temp_PMAResults As New OtherFunction.GetPMAResults(OutPutInverseModle_In)
        Dim tmpFound As Boolean
        Dim tmpNumFeat As Integer
        Temp_PMAResults.GetPMAResults_Deg(PMA0, tmpFound, PMA_ResultXYA_deg.X, PMA_ResultXYA_deg.Y, PMA_ResultXYA_deg.A, tmpNumFeat, "")
        tmpRecord = PMA0.Results(0).CreateResultGraphics(CType(82, CogPMAlignResultGraphicConstants))
        tmpRecord.Interactive = True
        tmpRecord.GraphicDOFEnable = GraphicDOFEnable_In

        ' Any record already under this group name is removed first, so the display holds only one
        ' such record.
        DeleteRecord(DisplaysObject, "PMA_TrainRecordMove")
        DisplaysObject.InteractiveGraphics.Add(tmpRecord, "PMA_TrainRecordMove", True)
        If IsFitDisplays Then DisplaysObject.Fit(False)
        CogTransform2DLinear_Object = tmpRecord.ParentFromChildTransform
        CogTransform2DLinear_Object.Scaling = RecordScale.GetValue
        Dim TransedPoint_New As Coord_T_Coord.Coord_XYA
        Dim TransedPoint_PMA As Coord_T_Coord.Coord_XYA
        Dim TransedPoint_PMA2 As Coord_T_Coord.Coord_XYA
        If IsRecordInvent Then
            TransedPoint_New = New Coord_T_Coord.Coord_XYA(-NewPoint_Deg.X, NewPoint_Deg.Y, -NewPoint_Deg.A)
        Else
            TransedPoint_New = New Coord_T_Coord.Coord_XYA(NewPoint_Deg.X, NewPoint_Deg.Y, NewPoint_Deg.A)
        End If
        ' The found point is scaled the same way as the record. Its angle is the turn needed to
        ' bring the found angle onto the target angle.
        TransedPoint_PMA = New Coord_T_Coord.Coord_XYA(PMA_ResultXYA_deg.X * CDbl(RecordScale.GetValue), PMA_ResultXYA_deg.Y * CDbl(RecordScale.GetValue), -PMA_ResultXYA_deg.A + TransedPoint_New.A)
        TransedPoint_PMA2 = New Coord_T_Coord.Coord_XYA()

        Dim angleRad As Double = CogMisc.DegToRad(TransedPoint_PMA.A)
        ' This rotates the scaled found point by that angle. The translation below then moves the
        ' rotated point exactly onto the target. Example: found point (10,0,0°), scale 1, target
        ' (50,20,90°): the angle is 90, the rotated point is (0,10), the translation is (50,10),
        ' and (10,0) maps to (50,20).
        TransedPoint_PMA2.X = (TransedPoint_PMA.X * Math.Cos(angleRad) - TransedPoint_PMA.Y * Math.Sin(angleRad))
        TransedPoint_PMA2.Y = (TransedPoint_PMA.X * Math.Sin(angleRad) + TransedPoint_PMA.Y * Math.Cos(angleRad))
        TransedPoint_PMA2.A = 0

        CogTransform2DLinear_Object.TranslationX = -TransedPoint_PMA2.X + TransedPoint_New.X
        CogTransform2DLinear_Object.TranslationY = -TransedPoint_PMA2.Y + TransedPoint_New.Y
        CogTransform2DLinear_Object.Rotation = CogMisc.DegToRad(TransedPoint_PMA.A)

        If IsRecordInvent Then
            ' Negating the X translation and rotation, then adding a -π skew with a matching -π
            ' shift in rotation, mirrors the linear part of the transform across the Y axis.
            CogTransform2DLinear_Object.TranslationX = -1 * CogTransform2DLinear_Object.TranslationX
            CogTransform2DLinear_Object.Rotation = -1 * CogTransform2DLinear_Object.Rotation
            Dim skewth As Double = Math.PI
            CogTransform2DLinear_Object.Skew = -skewth
            CogTransform2DLinear_Object.Rotation = CogTransform2DLinear_Object.Rotation - skewth
        End If
        ' Toggling the selection leaves the record drawn unselected.
        tmpRecord.Selected = True
        tmpRecord.Selected = False

        PMA0.Dispose()
        PMA0 = Nothing
        GC.Collect() : GC.Collect()
    End Sub

    ''' <summary>删除显示文字</summary>
    ''' <param name="DisplaysObject">要操作的显示控件</param>
    ''' <param name="TextGroundName">需要操作的字符串元素名称</param>
    Private Sub DeleteText(ByVal DisplaysObject As CogRecordDisplay, ByVal TextGroundName As String)
        Dim index As Integer
        ' The group's index is looked up first, so Remove is called only when a label group with
        ' that name exists.
        index = DisplaysObject.StaticGraphics.ZOrderGroups.IndexOf(TextGroundName)
        If (index = -1) Then Exit Sub

        DisplaysObject.StaticGraphics.Remove(TextGroundName)
    End Sub

    ''' <summary>删除Record 元素</summary>
    Private Sub DeleteRecord(ByVal DisplaysObject As CogRecordDisplay, ByVal RecordGroundName As String)
        Dim index As Integer
        ' This searches the interactive graphics from the back of the Z order and exits when the
        ' record name is not present.
        index = DisplaysObject.InteractiveGraphics.FindItem(RecordGroundName, CogDisplayZOrderConstants.Back)
        If (index = -1) Then Exit Sub

        DisplaysObject.InteractiveGraphics.Remove(RecordGroundName)
    End Sub

    ''' <summary>设置显示的文字内容</summary>
    Private Sub SetDisText(ByVal TextString As String, ByVal CogDisplay_In As CogRecordDisplay, ByVal TextGroundName As String, Optional ByVal CoordY As Integer = 0, Optional ByVal CoordX As Integer = 0)
        Dim LableSetDisplay As New Cognex.VisionPro.CogGraphicLabel
        LableSetDisplay.Text = TextString
        LableSetDisplay.Font = New System.Drawing.Font("PMingLiU", 11.25)
        LableSetDisplay.SelectedSpaceName = "*"
        ' The label's X is moved right by 6 units per character of the text, plus CoordX, plus 5.
        ' Y is CoordY unchanged.
        LableSetDisplay.SetXYText(Len(LableSetDisplay.Text) * 6 + CoordX + 5, CoordY, LableSetDisplay.Text)

        LableSetDisplay.Alignment = CogGraphicLabelAlignmentConstants.TopLeft
        '删除标签
        DeleteText(CogDisplay_In, TextGroundName)
        CogDisplay_In.StaticGraphics.Add(LableSetDisplay, TextGroundName)
    End Sub
End Class
