' These classes hold the results of converting camera measurements between coordinate frames:
' paste-frame camera readings, axis angles and positions, image corrections and mark-point data.
' Most classes follow one pattern. SetPram assigns every field, the parameterised New simply calls
' SetPram, and CopyMyself copies another instance field by field into this one so the two stay
' separate objects. The container classes create all their members up front, so callers can copy
' into them straight away. Nothing here computes a transform; the classes only carry values
' between the steps that do.
Imports Cognex.VisionPro.PMAlign
Imports Cognex.VisionPro
Imports System.Drawing
Imports System.Windows.Forms
Imports System
Imports Cognex.VisionPro.ToolGroup
Imports System.Math
Imports System.Drawing.Imaging
Imports Cognex.VisionPro.CalibFix
Imports zxing

Partial Public Module Coord_T_Coord

#Region " 坐标转换相关结构"

    ''' <summary>
    ''' CCD标定有关内容
    ''' </summary>
    ''' <remarks></remarks>
    Partial Class CCDResultWL_TwoToOne
        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        ''' <param name="CCDResultWL_TwoToOne_In">该坐标数据结构</param>
        ''' <remarks></remarks>
        Public Sub CopyMyself(ByVal CCDResultWL_TwoToOne_In As CCDResultWL_TwoToOne)
            ' The copy goes into this instance's existing point object, whose reference is never
            ' reassigned. A Nothing argument throws NullReferenceException when its field is read.
            WLPointInWL_Deg.CopyMyself(CCDResultWL_TwoToOne_In.WLPointInWL_Deg)
            ' Only the 13 distance is copied here; any other members of this partial class are
            ' left unchanged by CopyMyself.
            WL_CheLiangLong13 = CCDResultWL_TwoToOne_In.WL_CheLiangLong13
        End Sub

    End Class

    ''' <summary>
    ''' 四点对一点
    ''' </summary>
    ''' <remarks></remarks>
    Class CCDResultWL_4ToOne
        ''' <summary>
        ''' Created by the field initializer, which runs before any constructor body, so SetPram and
        ''' CopyMyself can always copy into it, even after the parameterless New.
        ''' </summary>
        Public WLPointInWL_Deg As New PastePointWL '需要粘贴的物料在物料映射系统下的坐标
        Public WL_CheLiangLong13 As Double '标志粘贴物料两个MARK点的距离
        ''' <summary>
        ''' Companion to WL_CheLiangLong13 for the second pair of marks in the four-point case; the
        ''' two are stored independently and never checked against each other.
        ''' </summary>
        Public WL_CheLiangLong24 As Double '标志粘贴物料两个MARK点的距离
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="PointInWL_Deg_in"></param>
        ''' <param name="PointPasteWL_CheLiangLong13_in"></param>
        ''' <param name="PointPasteWL_CheLiangLong24_in"></param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal PointInWL_Deg_in As PastePointWL, ByVal PointPasteWL_CheLiangLong13_in As Double, ByVal PointPasteWL_CheLiangLong24_in As Double)
            ' The point is copied into the existing object, not assigned, so later changes to the
            ' caller's PastePointWL do not reach this result.
            WLPointInWL_Deg.CopyMyself(PointInWL_Deg_in)
            WL_CheLiangLong13 = PointPasteWL_CheLiangLong13_in
            WL_CheLiangLong24 = PointPasteWL_CheLiangLong24_in
        End Sub
        ''' <summary>
        ''' Same effect as calling the parameterless New and then SetPram with the same arguments.
        ''' </summary>
        Sub New(ByVal PointInWL_Deg_in As PastePointWL, ByVal PointPasteWL_CheLiangLong13_in As Double, ByVal PointPasteWL_CheLiangLong24_in As Double)
            SetPram(PointInWL_Deg_in, PointPasteWL_CheLiangLong13_in, PointPasteWL_CheLiangLong24_in)
        End Sub
        Sub New()
        End Sub
        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        ''' <param name="CCDResultWL_TwoToOne_In">该坐标数据结构</param>
        ''' <remarks></remarks>
        Public Sub CopyMyself(ByVal CCDResultWL_TwoToOne_In As CCDResultWL_4ToOne)
            ' This mirrors SetPram: the point is copied into the existing object, and both
            ' distances are taken from the source. A Nothing source throws before any field
            ' changes.
            WLPointInWL_Deg.CopyMyself(CCDResultWL_TwoToOne_In.WLPointInWL_Deg)
            WL_CheLiangLong13 = CCDResultWL_TwoToOne_In.WL_CheLiangLong13
            WL_CheLiangLong24 = CCDResultWL_TwoToOne_In.WL_CheLiangLong24
        End Sub
    End Class

    ''' <summary>
    ''' 四点对一点
    ''' </summary>
    ''' <remarks></remarks>
    Class AllPointResult_4P
        ''' <summary>
        ''' These fields are public and writable, so a caller can swap in another instance; the
        ''' constructor only guarantees that none of them starts as Nothing.
        ''' </summary>
        Public ResultTable_4P As CCDResultTable_4ToOne
        Public ResultWL_4P As CCDResultWL_4ToOne
        Public ResultTP_M_In_4P As CCDResultTP_4ToOne
        Sub New()
            ' All three are created here so code that fills a four-point result can write into
            ' their fields directly.
            ResultTable_4P = New CCDResultTable_4ToOne
            ResultWL_4P = New CCDResultWL_4ToOne
            ResultTP_M_In_4P = New CCDResultTP_4ToOne
        End Sub
    End Class

    ''' <summary>
    ''' 2点对一点的所有坐标结果集合
    ''' </summary>
    ''' <remarks></remarks>
    Class AllPointResult_2P
        Public ResultTable_2P As CCDResultTable_TwoToOne
        Public ResultWL_2P As CCDResultWL_TwoToOne
        Public ResultTP_M_In_2P As CCDResultTP_TwoToOne
        Sub New()
            ' Same eager construction as the four-point container, for the two-point result set.
            ResultTable_2P = New CCDResultTable_TwoToOne
            ResultWL_2P = New CCDResultWL_TwoToOne
            ResultTP_M_In_2P = New CCDResultTP_TwoToOne
        End Sub
    End Class

    ''' <summary>
    ''' 机械CCD标定有关内容
    ''' </summary>
    ''' <remarks></remarks>
    Class CCDResultTP_WithAxisX
        ''' <summary>
        ''' Plain result record with no angle field of its own; the rotation is carried by the
        ''' C-axis angle, and the X-axis position is stored with it.
        ''' </summary>
        Public CCD_X As Double                      '粘贴坐标系下的CCD结果
        Public CCD_Y As Double
        '======以下是坐标轮系统=======
        Public CurrentAxisC_AngleDeg As Double    '工站系统下的相机c 角度坐标
        Public CurrentAxisX_Coord As Double '计算当前点转动过来后与第一个Mark点的转动中心之间的距离时，需要知道现在X坐标
        '================================
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="CCD_X_In">粘贴系下Mark点坐标</param>
        ''' <param name="CCD_Y_In">粘贴系下Mark点坐标</param>
        ''' <param name="CurrentAxisC_AngleDeg_In">工站系统下Mark点坐标对应轮的角度值</param>
        ''' <param name="CurrentAxisX_Coord_In">对于轮系统中X角度值</param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal CurrentAxisX_Coord_In As Double)
            ' All four values are Doubles, so arguments passed in the wrong order still compile;
            ' the order is X, Y, C angle, X axis position.
            CCD_X = CCD_X_In
            CCD_Y = CCD_Y_In
            CurrentAxisC_AngleDeg = CurrentAxisC_AngleDeg_In
            CurrentAxisX_Coord = CurrentAxisX_Coord_In
        End Sub

        Sub New(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal CurrentAxisX_Coord_In As Double)
            SetPram(CCD_X_In, CCD_Y_In, CurrentAxisC_AngleDeg_In, CurrentAxisX_Coord_In)
        End Sub
        Sub New()
        End Sub
        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        ''' <param name="CCDResultTP_In">该坐标数据结构</param>
        ''' <remarks></remarks>
        Public Sub CopyMyself(ByVal CCDResultTP_In As CCDResultTP_WithAxisX)
            ' All fields are value types, so after this copy the two instances share nothing.
            CCD_X = CCDResultTP_In.CCD_X
            CCD_Y = CCDResultTP_In.CCD_Y
            CurrentAxisC_AngleDeg = CCDResultTP_In.CurrentAxisC_AngleDeg
            CurrentAxisX_Coord = CCDResultTP_In.CurrentAxisX_Coord
        End Sub
    End Class

    ''' <summary>
    ''' 转动过去后的某点在相机上的坐标
    ''' </summary>
    ''' <remarks></remarks>
    Class CCDResultTP_WithAxisX_C
        Public CCD_X As Double                      '粘贴坐标系下的CCD结果
        Public CCD_Y As Double
        ''' <summary>
        ''' This field is what separates the class from CCDResultTP_WithAxisX; it holds the camera's
        ''' rotation result next to X and Y.
        ''' </summary>
        Public CCD_A_Reg As Double            '粘贴坐标系下的CCD结果
        '======以下是坐标轮系统=======
        Public CurrentAxisC_AngleDeg As Double    '工站系统下的相机c 角度坐标
        Public CurrentAxisX_Coord As Double '计算当前点转动过来后与第一个Mark点的转动中心之间的距离时，需要知道现在X坐标
        '================================
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="CCD_X_In">粘贴系下Mark点坐标</param>
        ''' <param name="CCD_Y_In">粘贴系下Mark点坐标</param>
        ''' <param name="CurrentAxisC_AngleDeg_In">工站系统下Mark点坐标对应轮的角度值</param>
        ''' <param name="CurrentAxisX_Coord_In">对于轮系统中X角度值</param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_Reg_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal CurrentAxisX_Coord_In As Double)
            ' The parameter order is X, Y, camera angle, C-axis angle, X-axis position. Mixing up
            ' the two angles compiles silently because every parameter is a Double.
            CCD_X = CCD_X_In
            CCD_Y = CCD_Y_In
            CCD_A_Reg = CCD_A_Reg_In
            CurrentAxisC_AngleDeg = CurrentAxisC_AngleDeg_In
            CurrentAxisX_Coord = CurrentAxisX_Coord_In
        End Sub

        Sub New(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_Reg_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double, ByVal CurrentAxisX_Coord_In As Double)
            SetPram(CCD_X_In, CCD_Y_In, CCD_A_Reg_In, CurrentAxisC_AngleDeg_In, CurrentAxisX_Coord_In)
        End Sub
        Sub New()
        End Sub

        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        ''' <param name="CCDResultTP_In">该坐标数据结构</param>
        ''' <remarks></remarks>
        Public Sub CopyMyself(ByVal CCDResultTP_In As CCDResultTP_WithAxisX_C)
            ' Each of the five Double fields is copied, so the source can be reused afterwards
            ' without affecting this instance.
            CCD_X = CCDResultTP_In.CCD_X
            CCD_Y = CCDResultTP_In.CCD_Y
            CCD_A_Reg = CCDResultTP_In.CCD_A_Reg
            CurrentAxisC_AngleDeg = CCDResultTP_In.CurrentAxisC_AngleDeg
            CurrentAxisX_Coord = CCDResultTP_In.CurrentAxisX_Coord
        End Sub

    End Class

    ''' <summary>
    ''' 机械CCD标定有关内容
    ''' </summary>
    ''' <remarks></remarks>
    Class CCDResultTP
        ''' <summary>
        ''' This variant has no X-axis position field; it carries only the camera X, Y and angle
        ''' plus the C-axis angle.
        ''' </summary>
        Public CCD_X As Double                      '粘贴坐标系下的CCD结果
        Public CCD_Y As Double
        Public CCD_A_Reg As Double            '粘贴坐标系下的CCD结果
        '======以下是坐标轮系统=======
        Public CurrentAxisC_AngleDeg As Double    '工站系统下的相机c 角度坐标
        '================================
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="CCD_X_In">粘贴系下Mark点坐标</param>
        ''' <param name="CCD_Y_In">粘贴系下Mark点坐标</param>
        ''' <param name="CurrentAxisC_AngleDeg_In">工站系统下Mark点坐标对应轮的角度值</param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_Reg_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double)
            ' The order is X, Y, camera angle, C-axis angle, the same as in the WithAxisX_C
            ' variant but without the trailing X-axis position.
            CCD_X = CCD_X_In
            CCD_Y = CCD_Y_In
            CCD_A_Reg = CCD_A_Reg_In
            CurrentAxisC_AngleDeg = CurrentAxisC_AngleDeg_In
        End Sub

        Sub New(ByVal CCD_X_In As Double, ByVal CCD_Y_In As Double, ByVal CCD_A_Reg_In As Double, ByVal CurrentAxisC_AngleDeg_In As Double)
            SetPram(CCD_X_In, CCD_Y_In, CCD_A_Reg_In, CurrentAxisC_AngleDeg_In)
        End Sub
        Sub New()
        End Sub

        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        ''' <param name="CCDResultTP_In">该坐标数据结构</param>
        ''' <remarks></remarks>
        Public Sub CopyMyself(ByVal CCDResultTP_In As CCDResultTP)
            CCD_X = CCDResultTP_In.CCD_X
            CCD_Y = CCDResultTP_In.CCD_Y
            CCD_A_Reg = CCDResultTP_In.CCD_A_Reg
            CurrentAxisC_AngleDeg = CCDResultTP_In.CurrentAxisC_AngleDeg
        End Sub
        ''' <summary>
        ''' Packs the camera result into a new Coord_XYA on each call and leaves out the C-axis
        ''' angle. For example, CCD_X = 1.5, CCD_Y = -2 and CCD_A_Reg = 0.3 give X = 1.5, Y = -2, A
        ''' = 0.3. Changing the returned object does not change this instance.
        ''' </summary>
        Public Function GetCcdResultXYA_Reg() As Coord_XYA
            Dim result As New Coord_XYA
            result.X = CCD_X
            result.Y = CCD_Y
            result.A = CCD_A_Reg
            Return result
        End Function
    End Class

    ''' <summary>
    ''' 图像修正坐标
    ''' </summary>
    ''' <remarks></remarks>
    Class RepairCoord
        ''' <summary>
        ''' The X, Y and A_Deg fields default to 0 after the parameterless New, which leaves every
        ''' component at zero until SetPram is called.
        ''' </summary>
        Public X As Double
        Public Y As Double
        Public A_Deg As Double
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="RepairX"></param>
        ''' <param name="RepairY"></param>
        ''' <param name="RepairA_Deg"></param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal RepairX As Double, ByVal RepairY As Double, ByVal RepairA_Deg As Double)
            X = RepairX
            Y = RepairY
            A_Deg = RepairA_Deg
        End Sub
        Sub New(ByVal RepairX As Double, ByVal RepairY As Double, ByVal RepairA_Deg As Double)
            SetPram(RepairX, RepairY, RepairA_Deg)
        End Sub
        Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' 机械标识结构
    ''' </summary>
    ''' <remarks></remarks>
    Class MachinMark
        ''' <summary>
        ''' These three fields are created by their initializers, so they are not Nothing before
        ''' SetPram is called.
        ''' </summary>
        Public CCD_BaseMarkAxisCoord As New Coord_XY '第一个Mark点的轮坐标
        Public BaseMarkWLCoord As New Coord_XY '第一个Mark点映射到物料坐标
        Public PointAnyWLCoord As New Coord_XY '粘贴物料中心映射到物料缓存中的坐标
        ''' <summary>
        ''' 设置参数
        ''' </summary>
        ''' <param name="MarkStartAxisCoord_In">CCD在第一个MARK点时轮的值</param>
        ''' <param name="MarkStartWLCoord_In">第一个Mark点在物料坐标系下的坐标 值</param>
        ''' <param name="PointAnyWLCoord_In">粘贴物料中心映射到物料缓存中的坐标</param>
        ''' <remarks></remarks>
        Public Sub SetPram(ByVal MarkStartAxisCoord_In As Coord_XY, ByVal MarkStartWLCoord_In As Coord_XY, ByVal PointAnyWLCoord_In As Coord_XY)
            ' The three values are assigned directly instead of being copied through a CopyMyself
            ' call as the classes above do. Whether the caller's objects end up shared depends on
            ' what Coord_XY is.
            CCD_BaseMarkAxisCoord = MarkStartAxisCoord_In
            BaseMarkWLCoord = MarkStartWLCoord_In
            PointAnyWLCoord = PointAnyWLCoord_In
        End Sub
        Sub New(ByVal MarkStartAxisCoord_In As Coord_XY, ByVal MarkStartWLCoord_In As Coord_XY, ByVal PointAnyWLCoord_In As Coord_XY)
            SetPram(MarkStartAxisCoord_In, MarkStartWLCoord_In, PointAnyWLCoord_In)
        End Sub
        Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' HC_MachineSystemTwoCCD的标志类
    ''' </summary>
    ''' <remarks></remarks>
    Class HC_MachineSysTwoCCD_Flag
        ''' <summary>
        ''' Every input field is created when the class is constructed, so callers can fill them
        ''' through CopyMyself or SetPram without first checking for Nothing.
        ''' </summary>
        Public In_CCDMarkParm As New MachinMark '当前标定轮信息
        Public In_PastePointCCDResult As New PtP_PastePointCCD '吸嘴与物料贴合的CCD坐标系中的值
        Public In_Mark1CCDResult As New CCDResultMark '第一个Mark点在与第一个CCD坐标系下的坐标值
        Public In_Mark2CCDResult As New CCDResultMark '第二个Mark点在与第二个CCD坐标系下的坐标值
        Public In_PastePointWL_In As New PastePointWL '需要粘贴的中心映射到物料缓存中的坐标
        Public In_RepairCoord_In As New RepairCoord '图像修正坐标
        Public In_CCDResultTP_In As New CCDResultTP '粘贴坐标系下的CCD结果
        Public In_RepairGoBackSeeCoord_In As New RepairCoord '回看 修正坐标

        ''' <summary>
        ''' The output fields start at zero or at new Coord_XY instances and hold whatever the last
        ''' computation wrote into them; nothing here clears them between runs.
        ''' </summary>
        Public Out_CCDPasteAxisCoord As New Coord_XY '循环结束时C对应的X坐标+BigSmallValue
        Public Out_CCDPasteAxisAngle_Deg As Double '循环结束时C对应的X坐标+BigSmallValue
        ''' <summary>
        ''' The ratio and millimetre forms are stored as separate fields; neither is derived from
        ''' the other in this class.
        ''' </summary>
        Public Out_BigSmall_Value_Bili As Double '大小品判断的Value
        Public Out_BigSmall_Value_mm As Double '大小品判断的Value
        Public Out_CCDBackSeeAxisCoord As New Coord_XY '相机回看位置
        Public Out_CCDAnyMarkAxisCoord As New Coord_XY '任意Mark点在轮系统中的坐标
    End Class

    ''' <summary>
    ''' Each member has an explicit value, so reordering the members does not change the integer
    ''' each one maps to.
    ''' </summary>
    Enum HC_MachineSystemBackSeeMod
        NoBackSee = 0
        BackSee_HeadCentorWithRepair = 1
        BackSee_FpcCentorWithRepair = 2
    End Enum

    ''' <summary>
    ''' The values are explicit, like the back-see mode. Unknow = 2 is kept with its spelling as it
    ''' stands, and any code that compares against it by name must use that spelling.
    ''' </summary>
    Enum P4toOneAngleType
        BZ_King = 0
        HG_Wuli = 1
        Unknow = 2
    End Enum

#End Region

End Module
