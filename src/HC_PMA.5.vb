Imports System.Drawing
Imports System.Drawing.Imaging
Imports Cognex.VisionPro
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro.ImageFile
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.Caliper
Imports FXPLC.D_DoubleString
Imports OtherFunction
Partial Public Class HC_PMA
    Inherits System.Windows.Forms.UserControl

    Public WithEvents CogCircle_Object As Cognex.VisionPro.CogCircle
    Public WithEvents CogRectangle_Object As Cognex.VisionPro.CogRectangle
    Public WithEvents CogRectangleAffine_Object As Cognex.VisionPro.CogRectangleAffine

    Public Delegate Sub HC_TrainBtnClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_TrainOriginChangedEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_SetDefaulPram_ClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)
    Public Delegate Sub HC_CheckDefaulPram_ClickEventHandler(ByVal PMA_ToolInsideT As CogPMAlignTool)


    ''' <summary>
    ''' Deselects only the shapes that exist; unset shapes are skipped.
    ''' </summary>
    Private Sub SetNoSelect()
        If (CogCircle_Object IsNot Nothing) Then
            CogCircle_Object.Selected = False
        End If
        If (CogRectangle_Object IsNot Nothing) Then
            CogRectangle_Object.Selected = False
        End If
        If (CogRectangleAffine_Object IsNot Nothing) Then
            CogRectangleAffine_Object.Selected = False
        End If
    End Sub


#Region "测试图像上显示框框的设置"


#End Region

    Private Sub CogRecordDisplayInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CogRecordDisplayInput.Enter
    End Sub

    ''' <summary>
    ''' Hiding the panel also hides lbFindCircle, but showing it again does not bring the label
    ''' back.
    ''' </summary>
    Private Sub pnelMoveRecordBt_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnelMoveRecordBt.VisibleChanged
        If pnelMoveRecordBt.Visible = True Then
        Else
            lbFindCircle.Visible = False
        End If

    End Sub

    Private Sub btnTrain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrain.Click

    End Sub

    ''' <summary>
    ''' Needs a train image. Draw result 1 sets a rectangle, 2 sets a circle, and anything else just
    ''' fits the image.
    ''' </summary>
    Private Sub btSetMatchWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetMatchWhere.Click
        If CogDisplayTrain.Image Is Nothing Then Exit Sub
        Dim GetDrawFrom As New Form3PointToRect
        GetDrawFrom.ShowForm_King(CogDisplayTrain.Image)
        Select Case GetDrawFrom.DrawResult_0AllNG_1RectOK_2CircleOK
            Case 1
                ' The combo is switched first, and DoEvents lets pending messages run before
                ' CogRectangleAffine_Object is written.
                mComboBoxTrainFiel.SelectedIndex = 4
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.CenterX, GetDrawFrom.CogRectangleAffine_Object.CenterY)
                Dim CenterSize As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.SideXLength, GetDrawFrom.CogRectangleAffine_Object.SideYLength)
                CogRectangleAffine_Object.CenterX = CenterPoint.X
                CogRectangleAffine_Object.CenterY = CenterPoint.Y
                CogRectangleAffine_Object.SideXLength = CenterSize.X
                CogRectangleAffine_Object.SideYLength = CenterSize.Y
                CogRectangleAffine_Object.Rotation = GetDrawFrom.CogRectangleAffine_Object.Rotation
                Dim ZoomL As Double
                ' Zoom uses the longer side so the whole rectangle fits. For example, 200 x 120
                ' gives 200.
                If CenterSize.X > CenterSize.Y Then ZoomL = CenterSize.X Else ZoomL = CenterSize.Y
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogDisplayTrain, ZoomL, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogDisplayTrain, CenterPoint, NewZoom)
            Case 2
                mComboBoxTrainFiel.SelectedIndex = 0
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogCircle_Object.CenterX, GetDrawFrom.CogCircle_Object.CenterY)
                CogCircle_Object.CenterX = CenterPoint.X
                CogCircle_Object.CenterY = CenterPoint.Y
                CogCircle_Object.Radius = GetDrawFrom.CogCircle_Object.Radius
                Dim NewZoom As Double
                ' The circle zooms on its diameter: radius 50 gives 100.
                CogFunction.GetDispayZoom(CogDisplayTrain, CogCircle_Object.Radius * 2, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogDisplayTrain, CenterPoint, NewZoom)
            Case Else
                ' A cancelled or failed draw fits the whole image instead of zooming.
                CogDisplayTrain.Fit(False)
        End Select

    End Sub


    ''' <summary>
    ''' Same flow as the match region, but it writes into the tool's search region on the input
    ''' display.
    ''' </summary>
    Private Sub btSetSearchWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetSearchWhere.Click
        If CogRecordDisplayInput.Image Is Nothing Then Exit Sub
        Dim GetDrawFrom As New Form3PointToRect
        GetDrawFrom.ShowForm_King(CogRecordDisplayInput.Image)
        Select Case GetDrawFrom.DrawResult_0AllNG_1RectOK_2CircleOK
            Case 1
                ComboBoxRegionSearch.SelectedIndex = 4
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.CenterX, GetDrawFrom.CogRectangleAffine_Object.CenterY)
                Dim CenterSize As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogRectangleAffine_Object.SideXLength, GetDrawFrom.CogRectangleAffine_Object.SideYLength)
                ' SearchRegion must already be a CogRectangleAffine here. CType throws
                ' InvalidCastException for another shape, and member access fails on Nothing.
                With CType(PMA_ToolInside.SearchRegion, CogRectangleAffine)
                    .CenterX = CenterPoint.X
                    .CenterY = CenterPoint.Y
                    .SideXLength = CenterSize.X
                    .SideYLength = CenterSize.Y
                    .Rotation = GetDrawFrom.CogRectangleAffine_Object.Rotation
                End With
                Dim ZoomL As Double
                If CenterSize.X > CenterSize.Y Then ZoomL = CenterSize.X Else ZoomL = CenterSize.Y
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogRecordDisplayInput, ZoomL, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogRecordDisplayInput, CenterPoint, NewZoom)
            Case 2
                ComboBoxRegionSearch.SelectedIndex = 0
                Application.DoEvents()
                Dim CenterPoint As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY(GetDrawFrom.CogCircle_Object.CenterX, GetDrawFrom.CogCircle_Object.CenterY)
                ' SearchRegion must already be a CogCircle; otherwise the cast throws.
                Dim SearchCircle As CogCircle = CType(PMA_ToolInside.SearchRegion, CogCircle)
                SearchCircle.CenterX = CenterPoint.X
                SearchCircle.CenterY = CenterPoint.Y
                SearchCircle.Radius = GetDrawFrom.CogCircle_Object.Radius
                Dim NewZoom As Double
                CogFunction.GetDispayZoom(CogRecordDisplayInput, SearchCircle.Radius * 2, 30, NewZoom)
                CogFunction.CogDisplayShowBiggerImage(CogRecordDisplayInput, CenterPoint, NewZoom)
            Case Else
                CogRecordDisplayInput.Fit(False)
        End Select

    End Sub
End Class
