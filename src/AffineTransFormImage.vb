' Resamples greyscale images with a VisionPro affine transform tool, either by turning and
' shifting a full-image rectangle about a chosen point or by sampling around a fixture built from
' a located pose. Both public methods reuse one affine tool and one rectangle across calls, so
' each call reconfigures them and later calls see what earlier ones left. When a record display is
' passed, they only draw the sampling region under a fixed name and hand back the input image.
' Otherwise they return the tool's output on Accept and Nothing on rejection, and on exception
' they put the message in ErrS.
Imports Cognex.VisionPro
Imports System.Drawing
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro.CalibFix

Public Class AffineTransformImage
    Private mCogAffineTransformTool As New Cognex.VisionPro.ImageProcessing.CogAffineTransformTool
    Private mCogFixtureTool As New Cognex.VisionPro.CalibFix.CogFixtureTool
    ''' <summary>
    ''' Shared rectangle: RotaAndMoveImgae assigns it as the tool's Region, so
    ''' AffineTransformPMA_Image then edits this same object through the tool.
    ''' </summary>
    Private mCogRectangleAffine As New Cognex.VisionPro.CogRectangleAffine
    Private mCogTransform2DLinear As New CogTransform2DLinear

    Public Function RotaAndMoveImgae(ByVal NeedRotaImage As CogImage8Grey,
                             ByVal CentP As PointF, ByVal AngleDeg As Double,
                             ByVal OffsetX As Double, ByVal OffsetY As Double,
                                     Optional ByRef ErrS As String = "",
                                     Optional DisplaysObject As CogRecordDisplay = Nothing) As CogImage8Grey
        Dim OutputImage As CogImage8Grey = Nothing
        Try
            mCogAffineTransformTool.InputImage = NeedRotaImage
            mCogAffineTransformTool.RunParams.SamplingMode = CogAffineTransformSamplingModeConstants.Bilinear
            ' '#' is the root pixel space, so the centre and sides set below are pixel values
            ' covering the whole input image.
            mCogRectangleAffine.SelectedSpaceName = "#"
            mCogRectangleAffine.CenterX = mCogAffineTransformTool.InputImage.Width / 2
            mCogRectangleAffine.CenterY = mCogAffineTransformTool.InputImage.Height / 2
            mCogRectangleAffine.SideXLength = mCogAffineTransformTool.InputImage.Width
            mCogRectangleAffine.SideYLength = mCogAffineTransformTool.InputImage.Height

            mCogRectangleAffine.Rotation = 0
            mCogRectangleAffine.Skew = 0

            ' Rotates the image centre about CentP by the angle in radians. Example: a 640x480
            ' image with CentP (0,0) and 90 degrees moves the centre (320,240) to (-240,320).
            Dim P As PointF = RotaPoint(CentP, New PointF(mCogRectangleAffine.CenterX, mCogRectangleAffine.CenterY), AngleDeg / 180 * Math.PI)

            mCogRectangleAffine.CenterX = P.X
            mCogRectangleAffine.CenterY = P.Y

            ' Offsets are subtracted, so a positive OffsetX moves the sampled window towards
            ' smaller X in pixel space.
            mCogRectangleAffine.CenterX = mCogRectangleAffine.CenterX - OffsetX
            mCogRectangleAffine.CenterY = mCogRectangleAffine.CenterY - OffsetY
            mCogRectangleAffine.Rotation = (AngleDeg) / 180 * Math.PI
            mCogAffineTransformTool.Region = mCogRectangleAffine
            mCogAffineTransformTool.Run()
            If DisplaysObject IsNot Nothing Then
                '添加显示的图形
                Dim index As Integer
                ' Removes any earlier graphic with this name so that repeated calls leave a single
                ' region on the display.
                index = DisplaysObject.InteractiveGraphics.FindItem("RotaAndMoveImgae", CogDisplayZOrderConstants.Front)
                If index <> -1 Then
                    DisplaysObject.InteractiveGraphics.Remove("RotaAndMoveImgae")
                End If
                DisplaysObject.InteractiveGraphics.Add(mCogAffineTransformTool.Region, "RotaAndMoveImgae", True)
                ' In display mode the input image is returned untransformed and only the region is
                ' shown.
                OutputImage = NeedRotaImage
            Else
                If mCogAffineTransformTool.RunStatus.Result = CogToolResultConstants.Accept Then
                    OutputImage = mCogAffineTransformTool.OutputImage
                Else
                    OutputImage = Nothing
                End If
            End If
            GC.Collect()
        Catch ex As Exception
            ' OutputImage is still Nothing when the failure comes before the assignments above.
            ErrS = "旋转图片异常：" & ex.Message
        End Try
        Return OutputImage
    End Function
    ''' <summary>
    ''' Rotates RotaP about BaseP by expanding (R - B) rotated + B per coordinate. Equal points come
    ''' back unchanged, and a positive angle turns counter-clockwise in y-up axes.
    ''' </summary>
    Private Function RotaPoint(ByVal BaseP As PointF, ByVal RotaP As PointF, ByVal AngleRota_Rad As Double) As PointF
        Dim OutP As PointF
        OutP.X = RotaP.X * Math.Cos(AngleRota_Rad) - RotaP.Y * Math.Sin(AngleRota_Rad) + BaseP.X * (1 - Math.Cos(AngleRota_Rad)) + BaseP.Y * Math.Sin(AngleRota_Rad)
        OutP.Y = RotaP.X * Math.Sin(AngleRota_Rad) + RotaP.Y * Math.Cos(AngleRota_Rad) + BaseP.Y * (1 - Math.Cos(AngleRota_Rad)) - BaseP.X * Math.Sin(AngleRota_Rad)
        Return OutP
    End Function
    Public Function AffineTransformPMA_Image(ByVal TransformImage As CogImage8Grey,
                                       ByVal TranslationX As Double, ByVal TranslationY As Double,
                                       ByVal Rotation_Rad As Double, Optional ByVal ImageScale As Double = 1,
                                             Optional ByRef ErrS As String = "",
                                             Optional ByRef AngleOffsetReg As Double = 0,
                                             Optional DisplaysObject As CogRecordDisplay = Nothing) As CogImage8Grey
        '将已经定位的图片旋转，保证在图片中的坐标系与机台坐标一致。例如 X+ 任然是向右移动 Y+ 任然是向下移动
        '默认图片是根据中心点旋转
        Dim OutputImage As CogImage8Grey = Nothing
        Try
            mCogFixtureTool.InputImage = TransformImage
            mCogTransform2DLinear.TranslationX = TranslationX
            mCogTransform2DLinear.TranslationY = TranslationY
            mCogTransform2DLinear.Rotation = Rotation_Rad

            ' The fixture output gets a space whose origin lies at (TranslationX, TranslationY),
            ' turned by Rotation_Rad, so the region centre 0,0 below lands on the located point.
            mCogFixtureTool.RunParams.UnfixturedFromFixturedTransform = mCogTransform2DLinear
            mCogFixtureTool.Run()
            mCogAffineTransformTool.InputImage = mCogFixtureTool.OutputImage
            mCogAffineTransformTool.RunParams.SamplingMode = CogAffineTransformSamplingModeConstants.Bilinear
            ' Edits the tool's current Region, which is the shared rectangle if RotaAndMoveImgae
            ' ran earlier, and places it in the fixture space.
            mCogAffineTransformTool.Region.SelectedSpaceName = mCogFixtureTool.OutputImage.SelectedSpaceName
            mCogAffineTransformTool.Region.CenterX = 0
            mCogAffineTransformTool.Region.CenterY = 0
            ' ImageScale divides the size: a 640x480 image with scale 2 gives a 320x240 window
            ' centred on the fixture origin.
            mCogAffineTransformTool.Region.SideXLength = mCogAffineTransformTool.InputImage.Width / ImageScale
            mCogAffineTransformTool.Region.SideYLength = mCogAffineTransformTool.InputImage.Height / ImageScale
            ' AngleOffsetReg is in degrees, unlike Rotation_Rad, and it is only read here despite
            ' being ByRef.
            mCogAffineTransformTool.Region.Rotation = AngleOffsetReg * Math.PI / 180
            mCogAffineTransformTool.Run()
            If DisplaysObject IsNot Nothing Then

                '添加显示的图形
                Dim index As Integer
                index = DisplaysObject.InteractiveGraphics.FindItem("AffineTransformPMA_Image", CogDisplayZOrderConstants.Front)
                If index <> -1 Then
                    DisplaysObject.InteractiveGraphics.Remove("AffineTransformPMA_Image")
                End If
                DisplaysObject.InteractiveGraphics.Add(mCogAffineTransformTool.Region, "AffineTransformPMA_Image", True)
                OutputImage = TransformImage
            Else
                If mCogAffineTransformTool.RunStatus.Result = CogToolResultConstants.Accept Then
                    OutputImage = mCogAffineTransformTool.OutputImage
                    ' The output takes the input's space name so that later tools address it in
                    ' the same space.
                    OutputImage.SelectedSpaceName = TransformImage.SelectedSpaceName
                Else
                    OutputImage = Nothing
                End If
            End If
            GC.Collect()
        Catch ex As Exception
            ErrS = "根据PMA定位出来的结果旋转图像异常：" & ex.Message
        End Try
        Return OutputImage
    End Function
End Class
