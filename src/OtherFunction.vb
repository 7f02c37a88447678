' Gathers VisionPro helpers: a serialization-based deep copy, a colormap setting that blanks or
' restores a CogRecordDisplay, and a PMAlign result reader. GetPMAResults is built with a
' PMAResultsInverseModle that holds a swap flag and a sign mode. Its public methods forward to two
' private readers. Each reader takes the first pose, swaps X and Y if asked, optionally maps the
' point into a named coordinate space, then negates the chosen components. Failures inside the
' readers are caught and reported through IsFinishSuccessfully with zeroed outputs rather than
' thrown. The GetXY_Coord-style functions all go through the degree reader and return one piece of
' its result.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro.ImageProcessing

Public Module OtherFunction
    ''' <summary>
    ''' Each member names the set of outputs whose sign is flipped after reading, with A being the
    ''' angle; only the Select Case blocks at the end of the two readers interpret it.
    ''' </summary>
    Public Enum InverseModle_Enm '坐标取反类型枚举
        NoInverse   '无反向
        X           'X反向
        Y
        A
        XY
        XA
        YA
        XYA
    End Enum

#Region "变量深拷贝"  '参数变量深拷贝

    ''' <summary>
    ''' Copies by serializing the whole object graph into memory with BinaryFormatter and
    ''' deserializing it, so the type and everything it references must be serializable, or
    ''' Serialize throws to the caller. Position is reset to 0 because Serialize leaves the stream
    ''' at its end, where Deserialize would find nothing to read.
    ''' </summary>
    Public Function DeepCloneCopy(Of Type)(ByVal ObjectT_in As Type) As Type   '变量深拷贝程序,参1为输入的变量，返回变量类型与输入变量类型一致
        Dim bFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim objectStream As New IO.MemoryStream
        bFormatter.Serialize(objectStream, ObjectT_in)
        objectStream.Position = 0
        DeepCloneCopy = bFormatter.Deserialize(objectStream)
    End Function

#End Region

#Region "隐藏显示CogDisplay内的图像"  '隐藏显示CogDisplay内的图像

    'Cognex中的CogDisplay
    ''' <summary>
    ''' CogDisplay隐藏显示图像
    ''' </summary>
    Public Sub CogDisplaseImageHide(ByVal CogRecordDisplay_in As Cognex.VisionPro.CogRecordDisplay, ByVal TrueIsHide_FalseIsShow As Boolean)
        ' Hiding keeps the image loaded and only changes the colormap: greyscale with the lower
        ' limit at 0 and the upper at 0.01, so nearly every pixel value lies above the upper limit
        ' and is painted in the upper clip color, black.
        If TrueIsHide_FalseIsShow Then
            CogRecordDisplay_in.ColorMapPredefined = Display.CogDisplayColorMapPredefinedConstants.Grey
            CogRecordDisplay_in.ColorMapLowerClipColor = Color.White
            CogRecordDisplay_in.ColorMapLowerRoiLimit = 0
            CogRecordDisplay_in.ColorMapUpperClipColor = Color.Black
            CogRecordDisplay_in.ColorMapUpperRoiLimit = 0.01
        Else
            ' Showing only resets the predefined map to None; the clip colors and limits set while
            ' hiding are left on the display.
            CogRecordDisplay_in.ColorMapPredefined = Display.CogDisplayColorMapPredefinedConstants.None
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Settings read by the readers on every call: which components to negate and whether pose X
    ''' and Y trade places in the outputs.
    ''' </summary>
    Public Class PMAResultsInverseModle  '获取PMA匹配之后的结果输出类型
        Public InverseModle As InverseModle_Enm
        Public IsPMAResultsExchangXtoY As Boolean

        Public Sub New(ByVal InverseModle_In As InverseModle_Enm, IsPMAResultsExchangXtoY_In As Boolean)
            InverseModle = InverseModle_In
            IsPMAResultsExchangXtoY = IsPMAResultsExchangXtoY_In
        End Sub

    End Class

    ''' <summary>
    ''' The instance keeps only these settings, so one instance can read results from any number of
    ''' tools.
    ''' </summary>
    Public Class GetPMAResults  '获取PMA匹配的坐标
        Public OutPutInverseModle As PMAResultsInverseModle

        Public Sub New(ByVal OutPutInverseModle_In As PMAResultsInverseModle)
            OutPutInverseModle = OutPutInverseModle_In
        End Sub

        ''' <summary>
        ''' Strict variant: succeeds only when the tool has exactly one result, and returns the pose
        ''' rotation without degree conversion.
        ''' </summary>
        Public Sub GetPMAResults_Reg(ByVal CogPMA As CogPMAlignTool, ByRef IsFinishSuccessfully As Boolean, ByRef CoordResult_X As Double, ByRef CoordResult_Y As Double,
           ByRef CoordResult_A_Reg As Double, ByRef ResultCount As Integer, Optional OutputCoordUseSpace As String = "")
            GetPMAlignResultsReg(CogPMA, IsFinishSuccessfully, CoordResult_X, CoordResult_Y, CoordResult_A_Reg, ResultCount, OutPutInverseModle, OutputCoordUseSpace)
        End Sub

        ''' <summary>
        ''' Lenient variant: succeeds with one or more results, always reading result 0, and returns
        ''' degrees. With three matches this returns the first, while GetPMAResults_Reg reports
        ''' failure and zeros.
        ''' </summary>
        Public Sub GetPMAResults_Deg(ByVal CogPMA As CogPMAlignTool, ByRef IsFinishSuccessfully As Boolean, ByRef CoordResult_X As Double, ByRef CoordResult_Y As Double,
           ByRef CoordResult_A_deg As Double, ByRef ResultCount As Integer, Optional OutputCoordUseSpace As String = "")
            GetPMAlignResultsDeg(CogPMA, IsFinishSuccessfully, CoordResult_X, CoordResult_Y, CoordResult_A_deg, ResultCount, OutPutInverseModle, OutputCoordUseSpace)
        End Sub

#Region "Old_Function_use_PMAlign"
        ''' <summary>
        ''' The angle goes to Nothing and is discarded. IsFinishSuccessFlly defaults to True but the
        ''' reader overwrites it on every call, so failure is only visible when a variable is
        ''' passed.
        ''' </summary>
        Public Function GetXY_Coord(ByVal CogPMA As CogPMAlignTool, Optional ByRef IsFinishSuccessFlly As Boolean = True, Optional OutputCoordUseSpace As String = "") As Coord_T_Coord.Coord_XY
            Dim CoordXY_Out As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY
            Dim ResultCount As Double
            GetPMAResults_Deg(CogPMA, IsFinishSuccessfully:=IsFinishSuccessFlly, CoordResult_X:=CoordXY_Out.X, CoordResult_Y:=CoordXY_Out.Y,
                              CoordResult_A_deg:=Nothing, ResultCount:=ResultCount, OutputCoordUseSpace:=OutputCoordUseSpace)
            Return CoordXY_Out
        End Function

        ''' <summary>
        ''' On failure this returns 0, which cannot be told apart from a real zero angle without the
        ''' flag.
        ''' </summary>
        Public Function GetA_Deg(ByVal CogPMA As CogPMAlignTool, Optional ByRef IsFinishSuccessFlly As Boolean = True, Optional OutputCoordUseSpace As String = "") As Double
            Dim CoordXY_Out As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY
            Dim AresultOut As Double
            Dim ResultCount As Double
            GetPMAResults_Deg(CogPMA, IsFinishSuccessfully:=IsFinishSuccessFlly, CoordResult_X:=CoordXY_Out.X, CoordResult_Y:=CoordXY_Out.Y,
                              CoordResult_A_deg:=AresultOut, ResultCount:=ResultCount, OutputCoordUseSpace:=OutputCoordUseSpace)
            Return AresultOut
        End Function

        ''' <summary>
        ''' Goes through the degree reader and converts back, so the value carries the six-decimal
        ''' rounding applied to degrees, and any angle negation. Example: 30 degrees gives 30 * pi /
        ''' 180 ≈ 0.523599.
        ''' </summary>
        Public Function GetA_Reg(ByVal CogPMA As CogPMAlignTool, Optional ByRef IsFinishSuccessFlly As Boolean = True, Optional OutputCoordUseSpace As String = "") As Double
            Dim CoordXY_Out As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY
            Dim AresultOut As Double
            Dim ResultCount As Double
            GetPMAResults_Deg(CogPMA, IsFinishSuccessfully:=IsFinishSuccessFlly, CoordResult_X:=CoordXY_Out.X, CoordResult_Y:=CoordXY_Out.Y,
                              CoordResult_A_deg:=AresultOut, ResultCount:=ResultCount, OutputCoordUseSpace:=OutputCoordUseSpace)
            Return AresultOut * Math.PI / 180
        End Function

        ''' <summary>
        ''' The count is written before any check, so a tool with zero matches returns 0 here while
        ''' the flag reports failure.
        ''' </summary>
        Public Function GetResult_Count(ByVal CogPMA As CogPMAlignTool, Optional ByRef IsFinishSuccessFlly As Boolean = True, Optional OutputCoordUseSpace As String = "") As Double
            Dim CoordXY_Out As Coord_T_Coord.Coord_XY = New Coord_T_Coord.Coord_XY
            Dim ResultCount As Double
            GetPMAResults_Deg(CogPMA, IsFinishSuccessfully:=IsFinishSuccessFlly, CoordResult_X:=CoordXY_Out.X, CoordResult_Y:=CoordXY_Out.Y,
                              CoordResult_A_deg:=Nothing, ResultCount:=ResultCount, OutputCoordUseSpace:=OutputCoordUseSpace)
            Return ResultCount
        End Function
#End Region

        '获取Cognex PMAlign结果. InverseModle_Enm指的是XYA反向,ExchangeXtoY 指的是输出结果是否交换X为Y输出
        Private Sub GetPMAlignResultsDeg(ByVal CogPMA As CogPMAlignTool, ByRef IsFinishSuccessfully As Boolean, ByRef CoordResult_X As Double, ByRef CoordResult_Y As Double,
           ByRef CoordResult_A_deg As Double, ByRef ResultCount As Integer, ByVal OutPutInverseModle As PMAResultsInverseModle, Optional OutputCoordUseSpace As String = "")
            Try
                ' Written first so callers see the count even when the read below fails.
                ResultCount = CogPMA.Results.Count
                If CogPMA.Results.Count >= 1 Then
                    If OutPutInverseModle.IsPMAResultsExchangXtoY = True Then
                        ' Each value is formatted with up to six decimals in the invariant culture
                        ' and parsed back with Val, which expects a '.' separator; for example,
                        ' 123.45678912 becomes 123.456789.
                        CoordResult_Y = Val(CogPMA.Results.Item(0).GetPose.TranslationX.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                        CoordResult_X = Val(CogPMA.Results.Item(0).GetPose.TranslationY.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    Else
                        CoordResult_X = Val(CogPMA.Results.Item(0).GetPose.TranslationX.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                        CoordResult_Y = Val(CogPMA.Results.Item(0).GetPose.TranslationY.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    End If
                    ' RadToDeg converts the pose rotation before the same six-decimal rounding; a
                    ' rotation of pi/2 gives 90.
                    CoordResult_A_deg = Val(CogMisc.RadToDeg(CogPMA.Results.Item(0).GetPose.Rotation()).ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    IsFinishSuccessfully = True
                Else
                    IsFinishSuccessfully = False
                    CoordResult_X = 0
                    CoordResult_Y = 0
                    CoordResult_A_deg = 0
                    ' The throw only jumps to the Catch below, which zeroes the outputs again and
                    ' skips the sign step; the caller never receives the exception.
                    Throw New Exception("匹配结果小于1！_HC")
                End If
                ' An empty space name skips mapping, leaving the outputs in whatever space the
                ' pose was reported in.
                If IsFinishSuccessfully = True And OutputCoordUseSpace <> "" Then
                    ' Maps from the input image's selected space into the requested one. An
                    ' unknown name or a missing input image throws into the Catch, turning a good
                    ' match into a failure with zeros.
                    Dim transform As ICogTransform2D = CogPMA.InputImage.GetTransform(OutputCoordUseSpace, CogPMA.InputImage.SelectedSpaceName)
                    Dim X_Out1, Y_Out1 As Double
                    ' Only X and Y are mapped; the angle stays in the pose's own space. The pose's
                    ' own X and Y are mapped, and the mapped values keep the swap.
                    If OutPutInverseModle.IsPMAResultsExchangXtoY Then transform.MapPoint(CoordResult_Y, CoordResult_X, Y_Out1, X_Out1) Else transform.MapPoint(CoordResult_X, CoordResult_Y, X_Out1, Y_Out1)
                    CoordResult_X = X_Out1
                    CoordResult_Y = Y_Out1
                End If
            Catch ex As Exception
                ' Every failure path ends here: all three outputs are 0, the flag is False and the
                ' sign step is skipped.
                IsFinishSuccessfully = False
                CoordResult_X = 0
                CoordResult_Y = 0
                CoordResult_A_deg = 0
                Exit Sub
            End Try
            ' Order of steps: swap, then space mapping of the pose (swap kept), then negation.
            Select Case OutPutInverseModle.InverseModle
                ' Negation runs last, after mapping, so signs flip in the output space; with swap
                ' on, X here already holds the pose's Y.
                Case InverseModle_Enm.NoInverse
                Case InverseModle_Enm.X
                    CoordResult_X = -CoordResult_X
                Case InverseModle_Enm.Y
                    CoordResult_Y = -CoordResult_Y
                Case InverseModle_Enm.A
                    CoordResult_A_deg = -CoordResult_A_deg
                Case InverseModle_Enm.XY
                    CoordResult_X = -CoordResult_X
                    CoordResult_Y = -CoordResult_Y
                Case InverseModle_Enm.XA
                    CoordResult_X = -CoordResult_X
                    CoordResult_A_deg = -CoordResult_A_deg
                Case InverseModle_Enm.YA
                    CoordResult_Y = -CoordResult_Y
                    CoordResult_A_deg = -CoordResult_A_deg
                Case InverseModle_Enm.XYA
                    CoordResult_X = -CoordResult_X
                    CoordResult_Y = -CoordResult_Y
                    CoordResult_A_deg = -CoordResult_A_deg
            End Select
        End Sub

        '获取Cognex PMAlign结果. InverseModle_Enm指的是XYA反向,ExchangeXtoY 指的是输出结果是否交换X为Y输出
        Private Sub GetPMAlignResultsReg(ByVal CogPMA As CogPMAlignTool, ByRef IsFinishSuccessfully As Boolean, ByRef CoordResult_X As Double, ByRef CoordResult_Y As Double,
           ByRef CoordResult_A_Reg As Double, ByRef ResultCount As Integer, ByVal OutPutInverseModle As PMAResultsInverseModle, Optional OutputCoordUseSpace As String = "")
            Try
                ResultCount = CogPMA.Results.Count
                ' Requires exactly one match; zero matches and several matches both take the
                ' failing branch.
                If CogPMA.Results.Count = 1 Then
                    If OutPutInverseModle.IsPMAResultsExchangXtoY = True Then
                        CoordResult_Y = Val(CogPMA.Results.Item(0).GetPose.TranslationX.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                        CoordResult_X = Val(CogPMA.Results.Item(0).GetPose.TranslationY.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    Else
                        CoordResult_X = Val(CogPMA.Results.Item(0).GetPose.TranslationX.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                        CoordResult_Y = Val(CogPMA.Results.Item(0).GetPose.TranslationY.ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    End If
                    ' The rotation is rounded and returned as the pose gives it, with no RadToDeg.
                    CoordResult_A_Reg = Val(CogPMA.Results.Item(0).GetPose.Rotation().ToString("###.######", Globalization.CultureInfo.InvariantCulture))
                    IsFinishSuccessfully = True
                Else
                    IsFinishSuccessfully = False
                    CoordResult_X = 0
                    CoordResult_Y = 0
                    CoordResult_A_Reg = 0
                    Throw New Exception("匹配结果大于1！_HC")
                End If
                If IsFinishSuccessfully = True And OutputCoordUseSpace <> "" Then
                    Dim transform As ICogTransform2D = CogPMA.InputImage.GetTransform(OutputCoordUseSpace, CogPMA.InputImage.SelectedSpaceName)
                    Dim X_Out1, Y_Out1 As Double
                    If OutPutInverseModle.IsPMAResultsExchangXtoY Then transform.MapPoint(CoordResult_Y, CoordResult_X, Y_Out1, X_Out1) Else transform.MapPoint(CoordResult_X, CoordResult_Y, X_Out1, Y_Out1)
                    CoordResult_X = X_Out1
                    CoordResult_Y = Y_Out1
                End If
            Catch ex As Exception
                IsFinishSuccessfully = False
                CoordResult_X = 0
                CoordResult_Y = 0
                CoordResult_A_Reg = 0
                Exit Sub
            End Try
            ' Same sign rules as the degree reader, applied to the unconverted angle.
            Select Case OutPutInverseModle.InverseModle
                Case InverseModle_Enm.NoInverse
                Case InverseModle_Enm.X
                    CoordResult_X = -CoordResult_X
                Case InverseModle_Enm.Y
                    CoordResult_Y = -CoordResult_Y
                Case InverseModle_Enm.A
                    CoordResult_A_Reg = -CoordResult_A_Reg
                Case InverseModle_Enm.XY
                    CoordResult_X = -CoordResult_X
                    CoordResult_Y = -CoordResult_Y
                Case InverseModle_Enm.XA
                    CoordResult_X = -CoordResult_X
                    CoordResult_A_Reg = -CoordResult_A_Reg
                Case InverseModle_Enm.YA
                    CoordResult_Y = -CoordResult_Y
                    CoordResult_A_Reg = -CoordResult_A_Reg
                Case InverseModle_Enm.XYA
                    CoordResult_X = -CoordResult_X
                    CoordResult_Y = -CoordResult_Y
                    CoordResult_A_Reg = -CoordResult_A_Reg
            End Select
        End Sub
    End Class

End Module
