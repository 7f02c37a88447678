' Shows the first pattern-matching result's graphics on a record display as one interactive shape
' in a named group, or a "not found" label when there is no result. The full overload also
' rewrites that shape's parent-from-child transform from three inputs: a scale, the result pose
' read through GetPMAResults, and a target pose. The matched point is then drawn at the target
' with the target's angle. The shape, its transform and the pose stay in fields after the call.
' DisplayRecordClear removes both the shape and the label.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.CalibFix
Imports CalneRen.OtherFunction
Imports System.Drawing
Imports FXPLC.D_DoubleString
Public Class PMA_RecordMove
    ''' <summary>
    ''' Transform of the last drawn shape; the full overload sets its scale, rotation, translation
    ''' and, when inverted, skew.
    ''' </summary>
    Dim CogTransform2DLinear_Object As CogTransform2DLinear
    ''' <summary>
    ''' Pose of the first result in degrees, refilled by GetPMAResults_Deg on each call of the full
    ''' overload.
    ''' </summary>
    Dim PMA_ResultXYA_deg As New Coord_T_Coord.Coord_XYA
    Public tmpRecord As CogCompositeShape

    Public Sub MovePmaRecordToDisplay(ByVal PMA_Soure As CogPMAlignTool, ByVal OutPutInverseModle_In As PMAResultsInverseModle,
                                      ByVal DisplaysObject As CogRecordDisplay, ByVal IsFitDisplays As Boolean,
                                      ByVal NewPoint_Deg As Coord_T_Coord.Coord_XYA, ByVal RecordScale As FXPLC.D_DoubleString,
                                      ByVal IsRecordInvent As Boolean, ByVal GraphicDOFEnable_In As CogCompositeShapeDOFConstants)
        If PMA_Soure Is Nothing Then Exit Sub
        If PMA_Soure.Results Is Nothing Then Exit Sub
        ' With no result, the old shape is removed and a label is shown instead. A Nothing tool or
        ' a Nothing results collection leaves the display untouched.
        If PMA_Soure.Results.Count < 1 Then '如果什么都没有，连形状都没有。
            DeleteRecord(DisplaysObject, "PMA_Record_ResultsFeatures")
            SetDisText("未找到匹配特征！", DisplaysObject, "SetDisTextcogLable", 10, 30)
            Exit Sub
        End If
        DeleteText(DisplaysObject, "SetDisTextcogLable")
        Dim GetPMAResults As New GetPMAResults(OutPutInverseModle_In)
        Dim tmpFound As Boolean, tmpNumFeat As Integer
        GetPMAResults.GetPMAResults_Deg(PMA_Soure, tmpFound, PMA_ResultXYA_deg.X, PMA_ResultXYA_deg.Y, PMA_ResultXYA_deg.A, tmpNumFeat, "")
        tmpRecord = PMA_Soure.Results(0).CreateResultGraphics(CType(82, CogPMAlignResultGraphicConstants))
        tmpRecord.Interactive = True
        tmpRecord.GraphicDOFEnable = GraphicDOFEnable_In
        DeleteRecord(DisplaysObject, "PMA_Record_ResultsFeatures")
        DisplaysObject.InteractiveGraphics.Add(tmpRecord, "PMA_Record_ResultsFeatures", True)
        If IsFitDisplays = True Then
            DisplaysObject.Fit(False)
        End If

        CogTransform2DLinear_Object = tmpRecord.ParentFromChildTransform
        ' The same RecordScale value also multiplies the result offset below, so the scale and the
        ' translation agree.
        CogTransform2DLinear_Object.Scaling = CDbl(RecordScale.GetValue())
        '换算到坐标1-2-3

        '修正到原点在TARGET外。
        Dim Template_Record_1to2_XYA_DEG As Coord_T_Coord.Coord_XYA
        ' With IsRecordInvent, the target's X and angle are negated before use.
        If IsRecordInvent = True Then
            Template_Record_1to2_XYA_DEG = New Coord_T_Coord.Coord_XYA(-NewPoint_Deg.X, NewPoint_Deg.Y, -NewPoint_Deg.A)
        Else
            Template_Record_1to2_XYA_DEG = New Coord_T_Coord.Coord_XYA(NewPoint_Deg.X, NewPoint_Deg.Y, NewPoint_Deg.A)
        End If
        ' The result X/Y are scaled and the angle becomes the target angle minus the result angle.
        ' The offset is then rotated by that angle and subtracted from the target X/Y, so the
        ' result point lands on the target. Example: scale 1, result (10, 0, 0°), target (0, 0,
        ' 90°) gives rotated offset (0, 10), translation (0, -10) and rotation 90°.
        Dim temp_PMA_ResultXYA_deg As New Coord_T_Coord.Coord_XYA(PMA_ResultXYA_deg.X * CDbl(RecordScale.GetValue()),
                                                    PMA_ResultXYA_deg.Y * CDbl(RecordScale.GetValue()),
                                                    -PMA_ResultXYA_deg.A + Template_Record_1to2_XYA_DEG.A)


        Dim temp_PMA_ResultXYA_deg_PositionAfterRatation As New Coord_T_Coord.Coord_XYA

        Dim tmpRad As Double = CogMisc.DegToRad(temp_PMA_ResultXYA_deg.A)

        temp_PMA_ResultXYA_deg_PositionAfterRatation.X = temp_PMA_ResultXYA_deg.X * Math.Cos(tmpRad) - temp_PMA_ResultXYA_deg.Y * Math.Sin(tmpRad)
        temp_PMA_ResultXYA_deg_PositionAfterRatation.Y = temp_PMA_ResultXYA_deg.X * Math.Sin(tmpRad) + temp_PMA_ResultXYA_deg.Y * Math.Cos(tmpRad)
        temp_PMA_ResultXYA_deg_PositionAfterRatation.A = 0
        CogTransform2DLinear_Object.TranslationX = -temp_PMA_ResultXYA_deg_PositionAfterRatation.X + Template_Record_1to2_XYA_DEG.X
        CogTransform2DLinear_Object.TranslationY = -temp_PMA_ResultXYA_deg_PositionAfterRatation.Y + Template_Record_1to2_XYA_DEG.Y
        CogTransform2DLinear_Object.Rotation = CogMisc.DegToRad(temp_PMA_ResultXYA_deg.A)
        ' When inverted, X translation and rotation are negated again. Skew −π together with
        ' rotation shifted by −π reverses the drawing's X axis, mirroring the record.
        If IsRecordInvent = True Then
            CogTransform2DLinear_Object.TranslationX = -1 * CogTransform2DLinear_Object.TranslationX
            CogTransform2DLinear_Object.Rotation = -1 * CogTransform2DLinear_Object.Rotation
            Dim tmpRad2 As Double = Math.PI
            CogTransform2DLinear_Object.Skew = -tmpRad2
            CogTransform2DLinear_Object.Rotation = CogTransform2DLinear_Object.Rotation - tmpRad2
        End If


        ' Selecting and then deselecting leaves the newly transformed shape unselected.
        tmpRecord.Selected = True
        tmpRecord.Selected = False

    End Sub

    ''' <summary>
    ''' Short overload: same add-and-label flow, with the shape left at the result's own pose and
    ''' all degrees of freedom enabled.
    ''' </summary>
    Public Sub MovePmaRecordToDisplay(ByVal PMA_Soure As CogPMAlignTool,
                                      ByVal DisplaysObject As CogRecordDisplay, ByVal IsFitDisplays As Boolean)

        If PMA_Soure Is Nothing Then Exit Sub
        If PMA_Soure.Results Is Nothing Then Exit Sub
        If PMA_Soure.Results.Count < 1 Then '如果什么都没有，连形状都没有。
            DeleteRecord(DisplaysObject, "PMA_Record_ResultsFeatures")
            SetDisText("未找到匹配特征！", DisplaysObject, "SetDisTextcogLable", 10, 30)
            Exit Sub
        End If
        DeleteText(DisplaysObject, "SetDisTextcogLable")

        tmpRecord = PMA_Soure.Results(0).CreateResultGraphics(CType(82, CogPMAlignResultGraphicConstants))
        tmpRecord.Interactive = True
        tmpRecord.GraphicDOFEnable = CogCompositeShapeDOFConstants.All
        DeleteRecord(DisplaysObject, "PMA_Record_ResultsFeatures")
        DisplaysObject.InteractiveGraphics.Add(tmpRecord, "PMA_Record_ResultsFeatures", True)
        If IsFitDisplays = True Then
            DisplaysObject.Fit(False)
        End If
        tmpRecord.Selected = True
        tmpRecord.Selected = False

    End Sub

    Private Sub SetDisText(ByVal TextString As String, ByVal CogDisplay_In As CogRecordDisplay,
                           ByVal TextGroundName As String, Optional ByVal CoordY As Integer = 0, Optional ByVal CoordX As Integer = 0)
        Dim Label_Object As New CogGraphicLabel
        Dim LFont As Font
        Label_Object.Text = TextString
        LFont = New Font("PMingLiU", 11.25)
        Label_Object.Font = LFont
        ' Placed in "*" space, so the label position is given in display coordinates rather than
        ' image coordinates.
        Label_Object.SelectedSpaceName = "*"
        ' CoordY and CoordX come positionally, so the callers' (10, 30) means Y 10 and X 30. X
        ' also grows by six per character: the eight-character not-found text sits at X 8·6+30+5 =
        ' 83.
        Label_Object.SetXYText(Len(Label_Object.Text) * 6 + CoordX + 5, CoordY, Label_Object.Text)
        Label_Object.Alignment = CType(0, CogGraphicLabelAlignmentConstants)

        ' The old label in the same group is removed first, so each group holds one label.
        DeleteText(CogDisplay_In, TextGroundName)
        CogDisplay_In.StaticGraphics.Add(Label_Object, TextGroundName)
    End Sub
    Private Sub DeleteText(ByVal DisplaysObject As CogRecordDisplay, ByVal TextGroundName As String)
        ' Removes only a static-graphics group that exists.
        Dim index As Integer = DisplaysObject.StaticGraphics.ZOrderGroups.IndexOf(TextGroundName)
        If index = -1 Then Exit Sub
        DisplaysObject.StaticGraphics.Remove(TextGroundName)
    End Sub

    Private Sub DeleteRecord(ByVal DisplaysObject As CogRecordDisplay, ByVal RecordGroundName As String)
        Dim index As Integer = DisplaysObject.InteractiveGraphics.FindItem(RecordGroundName, CType(1, Cognex.VisionPro.Display.CogDisplayZOrderConstants))
        If index = -1 Then Exit Sub
        DisplaysObject.InteractiveGraphics.Remove(RecordGroundName)
    End Sub
    Public Sub DisplayRecordClear(ByVal DisplaysObject As CogRecordDisplay)
        DeleteText(DisplaysObject, "SetDisTextcogLable")
        DeleteRecord(DisplaysObject, "PMA_Record_ResultsFeatures")
    End Sub
End Class
