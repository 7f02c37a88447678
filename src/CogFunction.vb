' Loads VisionPro objects (job managers, jobs, tool groups, single tools and an acquisition fifo)
' from .vpp files through CogSerializer, reads and writes image files, and drives text, zoom and
' pan on a CogRecordDisplay. Each file-based loader first checks the path with Dir, then
' deserializes and casts; a missing file or a failed load or cast shows a modal MessageBox and
' returns Nothing instead of throwing, so callers must test for Nothing. A typical chain loads a
' job manager, takes a job or tool group from it by name, then takes a tool from the group by
' name. The display helpers map points between the display's "#" and "." spaces. HC_CogGetImage
' wraps a fifo loaded through HC_Cog_CreateICogTool_From_VPP and keeps a busy flag that
' StartGetImage clears and the fifo's Complete event sets again.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.ToolGroup
Imports Cognex.VisionPro.QuickBuild
Imports Cognex.VisionPro.Display
Imports System.Drawing

''' <summary>
''' Members of a Module are shared and callable without qualification, which is how the nested
''' HC_CogGetImage class calls HC_Cog_CreateICogTool_From_VPP directly.
''' </summary>
Public Module CogFunction
    ''' <summary>
    ''' 从视觉VPP文件（JobManager本身文件）获取到JobManager,如果VPP文件有被破坏的话，那么就会报错。函数正常，则会返回JobMnager.
    ''' </summary>
    ''' <param name="VppCogJobManagerPathDir">这是VPPJobManager的文件在系统中的路径</param>
    Public Function HC_Cog_CreateJobManager_From_VPP(ByVal VppCogJobManagerPathDir As String) As Cognex.VisionPro.QuickBuild.CogJobManager
        Dim Return_CogJobManager As Cognex.VisionPro.QuickBuild.CogJobManager = Nothing
        Dim AllPath As String = "S:\坐标跟随.vpp"
        ' Dir returns an empty string when nothing matches, so a missing file stops here before
        ' any deserialization; because Dir accepts wildcards, a pattern that matches some file
        ' also passes this check.
        If Dir(VppCogJobManagerPathDir) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("视觉文件VPP的如下路径不正确：").Append("<<<<-:").Append(VppCogJobManagerPathDir).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("请查看是否将VPP文件放在这中路径下...").Append("《 本次初始化视觉失败！！！》.......")
            ' MessageBox.Show is modal and blocks the calling thread until dismissed; the caller
            ' gets Nothing and no exception.
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
            Return Nothing
        Else
            AllPath = VppCogJobManagerPathDir
            Try
                ' A damaged file throws from LoadObjectFromFile, and a file holding another type,
                ' such as a single CogJob, throws from the CType; both end in the Catch below.
                Return_CogJobManager = CType(CogSerializer.LoadObjectFromFile(AllPath), CogJobManager)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("VPP文件类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                 "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                 System.Environment.NewLine & System.Environment.NewLine & _
                                                 AllPath, "视觉文件VPP转换出错-：（lorlero）[CogJobManager类报错] ")
                Return Nothing
            End Try
            ' Both result queues of the freshly loaded manager are emptied before it is handed
            ' out, so the caller starts from empty user and failure queues.
            Return_CogJobManager.UserQueueFlush()     ' 不要漏掉后面的------
            Return_CogJobManager.FailureQueueFlush()  ' 不要漏掉后面的------
            Return Return_CogJobManager
        End If
    End Function

    ''' <summary>
    ''' 通过VPP 获取CogJob,但是VPP文件传进来是CogJob VPP文件，否则报错。函数正常，则会返回CogJob.
    ''' </summary>
    ''' <param name="CogJob_Path_VPP">这是VPP的文件在系统中的路径</param>
    Public Function HC_Cog_CreateCogJob_From_VPP(ByVal CogJob_Path_VPP As String) As Cognex.VisionPro.QuickBuild.CogJob
        ' Same existence check as the job manager loader; only the object type expected from the
        ' file differs.
        If Dir(CogJob_Path_VPP) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("CogJob_VPP视觉文件VPP的如下路径不正确：").Append("<<<<-:").Append(CogJob_Path_VPP).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("请查看是否将VPP文件放在这中路径下...").Append("《 本次初始化视觉失败！！！》.......")
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
            Return Nothing
        Else
            Try
                ' DirectCast requires the deserialized object to be a CogJob or derived from it; a
                ' file saved from a job manager or a tool group fails here and goes to the Catch.
                Return DirectCast(CogSerializer.LoadObjectFromFile(CogJob_Path_VPP), CogJob)  '返回传进来的VPP文件对象
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("CogJob的VPP文件类型转换成CogJob出错:" & ex.Message & System.Environment.NewLine & _
                                                     "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                     System.Environment.NewLine & System.Environment.NewLine & _
                                                     CogJob_Path_VPP, "视觉文件VPP转换出错-：（lorlero）[用VPP路径创建CogJob对象出错] ")
                Return Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' 通过CogJob_VPP文件创建一个新的ToolGroup,VPP传入的是CogJob,函数正常执行会返回CogToolGroup
    ''' </summary>
    ''' <param name="CogJob_Path_VPP">这是VPP文件在系统中的路径，是CogJob的VPP文件</param>
    Public Function HC_Cog_CreateToolGroup_From_VPP_CogJob(ByVal CogJob_Path_VPP As String) As Cognex.VisionPro.ToolGroup.CogToolGroup
        If Dir(CogJob_Path_VPP) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("CogJob_VPP视觉文件VPP的如下路径不正确：").Append("<<<<-:").Append(CogJob_Path_VPP).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("请查看是否将VPP文件放在这中路径下...").Append("《 本次初始化视觉失败！！！》.......")
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
            Return Nothing
        Else
            Try
                ' The whole job is deserialized but only its VisionTool is kept. A VisionTool that
                ' is not a CogToolGroup throws into the Catch, while a VisionTool of Nothing
                ' passes DirectCast and is returned as Nothing with no message.
                Return DirectCast(DirectCast(CogSerializer.LoadObjectFromFile(CogJob_Path_VPP), CogJob).VisionTool, CogToolGroup)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("CogJob的VPP文件类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                     "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                     System.Environment.NewLine & System.Environment.NewLine & _
                                                     CogJob_Path_VPP, "视觉文件VPP转换出错-：（lorlero）[用VPP路径创建ToolGroup对象出错] ")
                Return Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' 通过CogToolGroup_VPP文件创建一个新的ToolGroup,VPP传入的是CogToolGroup,函数正常执行会返回CogToolGroup
    ''' </summary>
    ''' <param name="ToolGroup_Path_VPP">这是VPP文件在系统中的路径</param>
    Public Function HC_Cog_CreateToolGroup_From_VPP_ToolGroup(ByVal ToolGroup_Path_VPP As String) As Cognex.VisionPro.ToolGroup.CogToolGroup
        If Dir(ToolGroup_Path_VPP) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("视觉文件VPP的如下路径不正确：").Append("<<<<-:").Append(ToolGroup_Path_VPP).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("请查看是否将VPP文件放在这中路径下...").Append("《 本次初始化视觉失败！！！》.......")
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
            Return Nothing
        Else
            Try
                ' Unlike the loader above, this one expects a file saved directly from a
                ' CogToolGroup, not from a CogJob that contains one.
                Return DirectCast(CogSerializer.LoadObjectFromFile(ToolGroup_Path_VPP), CogToolGroup)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("ToolGroup的VPP文件类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                     "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                     System.Environment.NewLine & System.Environment.NewLine & _
                                                     ToolGroup_Path_VPP, "视觉文件VPP转换出错-：（lorlero）[用VPP路径创建ToolGroup对象出错] ")
                Return Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' 从JobManager获取到的CogJob转成toolGroup      ＣogＪobManager.Ｊob(    "康耐视的视觉工具")
    ''' </summary>
    ''' <param name="Where_JobManager">从哪一个JobManager获取,流程：CogJobManager时，要用 “ＨＣ_COG_初始化！！！” 函数初始化JobManager</param>
    ''' <param name="CogJob_NameOfJobManager">ＣogToolGroup名字，这个名字一定要和视觉流程的工具的名字一样,一般默认CogJob1，一般从JobManger得到的是CogJob1</param>
    Public Function HC_Cog_CreateCogJob_From_JobManager(ByVal Where_JobManager As Cognex.VisionPro.QuickBuild.CogJobManager, _
                                                        Optional ByVal CogJob_NameOfJobManager As String = "CogJob1") As Cognex.VisionPro.QuickBuild.CogJob
        ' Stays Nothing unless the lookup below succeeds.
        Dim Return_CogJob As Cognex.VisionPro.QuickBuild.CogJob = Nothing
        Try
            ' The job is looked up by name, "CogJob1" when omitted. A Nothing manager raises a
            ' NullReferenceException here, and any exception from the lookup is caught and
            ' reported as a name that could not be found.
            Return_CogJob = Where_JobManager.Job(CogJob_NameOfJobManager)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("JobManager中取得CogJob时出错:" & ex.Message & System.Environment.NewLine & _
                                                 System.Environment.NewLine & _
                                                 "------是在CogJobManager中找不到<<  " & _
                                                 CogJob_NameOfJobManager & _
                                                 "  >>,这一个名字的（康耐视的视觉工具）" & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine, _
                                                 "查找视觉工具出错：[取得视觉工具出错]（短号：123456） ")
            Return Nothing
        End Try
        Return Return_CogJob
    End Function

    ''' <summary>
    '''  Ｃog_Job  .VisionTool()从CogJobManager.Job("康耐视的视觉工具")搜索到的ToolGroupCogJobManager.Ｊob(    "康耐视的视觉工具")
    ''' </summary>
    ''' <param name="Where_JobManager">从哪一个JobManager获取,流程：CogJobManager时，要用 “ＨＣ_COG_初始化！！！” 函数初始化JobManager</param>
    ''' <param name="ToolGroup_NameOfJobManager">ＣogToolGroup名字，这个名字一定要和视觉流程的工具的名字一样</param>
    Public Function HC_Cog_CreateToolGroup_From_JobManager(ByVal Where_JobManager As Cognex.VisionPro.QuickBuild.CogJobManager, Optional ByVal ToolGroup_NameOfJobManager As String = "CogJob1") As Cognex.VisionPro.ToolGroup.CogToolGroup
        Dim Return_CogToolGroup As Cognex.VisionPro.ToolGroup.CogToolGroup = Nothing
        Dim CogJobTemp As Cognex.VisionPro.QuickBuild.CogJob = Nothing
        Try
            ' Two steps share one Try: find the job by name, then cast its VisionTool. A failure
            ' in either step shows the same "name not found" message, even when the real cause is
            ' the cast.
            CogJobTemp = Where_JobManager.Job(ToolGroup_NameOfJobManager)
            ' A VisionTool of Nothing is not an error for DirectCast, so the result can be Nothing
            ' without a message.
            Return_CogToolGroup = DirectCast(CogJobTemp.VisionTool, CogToolGroup)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("ToolGroup取得( 康耐视的视觉工具 )时出错:" & ex.Message & System.Environment.NewLine & _
                                                 System.Environment.NewLine & _
                                                 "------是在CogJobManager中找不到<<  " & _
                                                 ToolGroup_NameOfJobManager & _
                                                 "  >>,这一个名字的（康耐视的视觉工具）" & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine, _
                                                 "查找视觉工具出错：[取得视觉工具出错]（短号：123456） ")
            Return Nothing
        End Try
        Return Return_CogToolGroup
    End Function

    ''' <summary>
    '''  CogJob .VisionTool()CogJob .VisionTool(搜索到的ToolGroup)ＣogＪobManager.Ｊob(    "康耐视的视觉工具")
    ''' </summary>
    ''' <param name="CogJob_InCogJob">从哪一个CogJob获取,CogToolGroup</param>
    Public Function HC_Cog_CreateToolGroup_From_CogJob(ByVal CogJob_InCogJob As Cognex.VisionPro.QuickBuild.CogJob) As Cognex.VisionPro.ToolGroup.CogToolGroup
        Dim Return_CogToolGroup As Cognex.VisionPro.ToolGroup.CogToolGroup = Nothing
        Try
            ' A Nothing job raises a NullReferenceException into the Catch. A job whose VisionTool
            ' is Nothing returns Nothing silently.
            Return_CogToolGroup = DirectCast(CogJob_InCogJob.VisionTool, CogToolGroup)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("CogJob的对象类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                 "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                 System.Environment.NewLine & System.Environment.NewLine, _
                                                 "视觉文件VPP转换出错-：（lorlero）[用CogJob对象创建ToolGroup对象出错] ")
            Return Nothing
        End Try
        Return Return_CogToolGroup
    End Function

    ''' <summary>
    ''' 从ToolGroup中，提取视觉工具对象，以至于可以使用这一个视觉工具。
    ''' 注意 ：有些工具是 检测工具，必需要用稍后的CogCaliperTool转换，才能用
    ''' </summary>
    ''' <param name="Cog_ToolGroup">需要从那一个ToolGroup中查找，一般从JobManger.JobManager的TtoolGroup是CogJob1</param>
    ''' <param name="CogTool_NameOfToolGroup">ＣogTool在ToolGroup流程中的名字,括号里面的名字是ToolGroup流程的名字。流程名字在流程中的属性中，修改工具的名字。</param>
    Public Function HC_Cog_CreateCogTool_From_ToolGroup(ByVal Cog_ToolGroup As Cognex.VisionPro.ToolGroup.CogToolGroup, _
                                                        ByVal CogTool_NameOfToolGroup As String) As Cognex.VisionPro.ICogTool
        Try
            ' Tools.Item looks the tool up by the name it has inside the group. The result is
            ' typed as ICogTool, so callers cast it to the concrete tool class before using
            ' tool-specific members.
            Return Cog_ToolGroup.Tools.Item(CogTool_NameOfToolGroup)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("ToolGroup取得( 康耐视的视觉工具 )时出错:" & ex.Message & System.Environment.NewLine & _
                                                 System.Environment.NewLine & _
                                                 "------是在ToolGroup中找不到<<  " & _
                                                 CogTool_NameOfToolGroup & _
                                                 "  >>,这一个名字的（康耐视的视觉工具）" & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine, _
                                                 "查找视觉工具出错：[取得视觉工具出错]（短号：123456） ")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 把一个对象保存到一个vpp文件，如果对象是VPP的格式，那么
    ''' </summary>
    ''' <param name="CogObject">需要保存的对象</param>
    ''' <param name="ToSaveFilePath">保存到的位置</param>
    Public Sub SaveCogObjectToVPP(ByVal CogObject As Object, ByVal ToSaveFilePath As String)
        Try
            ' Saves with the BinaryFormatter and CogSerializationOptionsConstants.All. A failure
            ' is only shown in a MessageBox and is not rethrown, so the caller cannot tell from
            ' the call itself whether the file was written.
            CogSerializer.SaveObjectToFile(CogObject, ToSaveFilePath, GetType(System.Runtime.Serialization.Formatters.Binary.BinaryFormatter), CogSerializationOptionsConstants.All)    '保存到VPP文件中
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "对象保存到VPP文件出错")
        End Try
    End Sub

    ''' <summary>
    '''  从文件路径获取图片,同时要定义获取CogImage的类型
    ''' </summary>
    ''' <param name="PictureFromPath">图片的路径</param>
    ''' <param name="IfIsCogImage8Grey">默认读出来是CogImage24Color,True则读出来是CogImage8Grey</param>
    Public Function HC_CCOG_GetOnePictureFromPath(ByVal PictureFromPath As String, Optional ByVal IfIsCogImage8Grey As Boolean = False) As Cognex.VisionPro.ICogImage
        ' Keeps the result outside the Using block so the image survives the disposal of the file
        ' tool.
        Dim GetImageTemp01 As ICogImage = Nothing

        ' A missing file returns Nothing after a message, the same as the vpp loaders.
        If Dir(PictureFromPath) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("你输入的图片的路径不正确，请确定如果下路径：   ").Append("<<<<-:").Append(PictureFromPath).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("《 本次获取图片失败失败！！，函数将返回Nothing！》.......")
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "图片路径不对提示：（lorlero） ")
            Return Nothing
        Else
            Try
                ' The image file tool opens the path for reading and runs once; after Run,
                ' OutputImage holds the image read from the file. The Using statement disposes the
                ' tool when the block ends, whether or not an exception occurs.
                Using tempIMFT01 As ImageFile.CogImageFileTool = New ImageFile.CogImageFileTool : tempIMFT01.Operator.Open(PictureFromPath, ImageFile.CogImageFileModeConstants.Read) : tempIMFT01.Run()
                    If IfIsCogImage8Grey = True Then
                        ' With IfIsCogImage8Grey True the image read from the file goes through
                        ' CogImageConvert.GetIntensityImage, so the caller gets an intensity image
                        ' instead of the original.
                        GetImageTemp01 = CogImageConvert.GetIntensityImage(tempIMFT01.OutputImage, 0, 0, 0, 0)  '0代表全部
                    Else
                        GetImageTemp01 = tempIMFT01.OutputImage
                    End If
                End Using
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show( _
                "《 本次获取图片失败失败！！，函数将返回Nothing！》" & "------错误信息如下" & System.Environment.NewLine & System.Environment.NewLine & _
                                                       ex.Message, "图片路径不对提示：（lorlero） ")
                Return Nothing
            End Try
        End If
        ' Nothing is returned only when the path check or the read failed.
        Return GetImageTemp01
    End Function

    ''' <summary>  康耐视的东西显示文本时候，会占用很多的CPU，尽可能少用这个功能
    ''' 把文本显示到CogRecordDisplay，位于 X / ( Y )  位置    默认是0,0  和 X，表示Y轴鼠标-1，是X轴鼠标向上，大于0好像是向下
    ''' </summary>
    ''' <param name="TextString">要显示的文本</param>
    ''' <param name="CogDisplay_In">显示到CogRecordDisplay的那一个窗口</param>
    ''' <param name="TextGroundName">CogRecordDisplay显示的层的名字。起名字的时候使用合理的名字（方便以后操作）</param>
    ''' <param name="TextStringFont">文本的字符串格式：字体，字号等，只要是MS的字体就可以。和CogGraphicLabel文本可以</param>
    ''' <param name="TextColor">显示颜色 CogColorConstants，选择颜色，青色是默认，也可以在梁工具(下拉菜单)选择</param>
    ''' <param name="CoordY">默认为0,显示到CogRecordDisplay Y ( 0，0 )，右边，0在中间,-1是鼠标1向上,负数是向上</param>
    ''' <param name="CoordX">默认为0,显示到CogRecordDisplay X ( 0，0 ),0在中间,-1是鼠标1向上,负数是向上</param>
    Public Sub CogRecordDisplay_SetText(ByVal TextString As String, ByVal CogDisplay_In As CogRecordDisplay, _
                                        ByVal TextGroundName As String, ByVal TextStringFont As Font, _
                                        Optional ByVal TextColor As CogColorConstants = CogColorConstants.Cyan, _
                                        Optional ByVal CoordY As Integer = 0, Optional ByVal CoordX As Integer = 0)
        ' A new label is built on every call and, through the delete below, replaces the one
        ' stored under the same group name.
        Dim CogTextTemp As New CogGraphicLabel
        CogTextTemp.Text = TextString  '文本
        CogTextTemp.Font = TextStringFont  '设置字体
        ' Coordinates given to SetXYText below are taken in the "*" space of the display.
        CogTextTemp.SelectedSpaceName = "*"
        ' The x position grows with the text length: x = Len(text) * 6 + CoordX + 5, so "OK12"
        ' with CoordX 0 gives 4*6+0+5 = 29, and "Result" with CoordX -10 gives 36-10+5 = 31. The y
        ' position is CoordY unchanged.
        CogTextTemp.SetXYText(((Len(CogTextTemp.Text) * 6) + CoordX + 5), CoordY, CogTextTemp.Text)  '后面的5是据中
        CogTextTemp.Alignment = CogGraphicLabelAlignmentConstants.TopLeft  '设置起点
        CogTextTemp.Color = TextColor   '颜色
        ' Removing the group of the same name first means repeated calls with one group name
        ' replace the text instead of piling labels on top of each other.
        CogRecordDisplay_DeleteText(CogDisplay_In, TextGroundName) '删除文本（同一个ZOrderOrderGroups值的地方会覆盖）
        ' The group name given here is the key that CogRecordDisplay_DeleteText uses later to find
        ' and remove this label.
        CogDisplay_In.StaticGraphics.Add(CogTextTemp, TextGroundName)    '把生成的ICogGraphic对象文本放入DisPlayer的图层
    End Sub

    ''' <summary>
    ''' 把文本显示到CogRecordDisplay，位于 X / ( Y )  位置    默认是0,0  和 X，表示Y轴鼠标-1，是X轴鼠标向上，大于0好像是向下
    ''' </summary>
    ''' <param name="TextString">要显示的文本</param>
    ''' <param name="CogDisplay_In">显示到CogRecordDisplay的那一个窗口</param>
    ''' <param name="TextGroundName">CogRecordDisplay显示的层的名字。起名字的时候使用合理的名字（方便以后操作）</param>
    ''' <param name="CoordY">默认为0,显示到CogRecordDisplay Y ( 0，0 )，右边，0在中间,-1是鼠标1向上,负数是向上</param>
    ''' <param name="CoordX">默认为0,显示到CogRecordDisplay X ( 0，0 ),0在中间,-1是鼠标1向上,负数是向上</param>
    Public Sub CogRecordDisplay_SetText(ByVal TextString As String, ByVal CogDisplay_In As CogRecordDisplay, _
                                        ByVal TextGroundName As String, _
                                        Optional ByVal CoordY As Integer = 0, Optional ByVal CoordX As Integer = 0)
        ' Shorter overload: fills in a PMingLiU 11.25 point font and cyan, then forwards to the
        ' full overload. A new Font object is created on every call.
        CogRecordDisplay_SetText(TextString, _
                                 CogDisplay_In, _
                                 TextGroundName, _
                                 New Font("PMingLiU", 11.25F), _
                                 CogColorConstants.Cyan, _
                                 CoordY, CoordX)
    End Sub

    ''' <summary>
    ''' 删除层ZOrderGroups的文本，仅仅是指同一个CogDisplay_In窗口的，其他窗口的将做不到。如果没有相关的层，将什么都不做，这个不会报错。
    ''' </summary>
    ''' <param name="DisplaysObject">需要清除的窗口</param>
    ''' <param name="TextGroundName">需要清除的文本的名字</param>
    Public Sub CogRecordDisplay_DeleteText(ByVal DisplaysObject As CogRecordDisplay, ByVal TextGroundName As String)
        ' IndexOf gives -1 when no group of that name exists on this display, so an unknown name
        ' does nothing and raises no error.
        Dim Need_Move_j As Integer = DisplaysObject.StaticGraphics.ZOrderGroups.IndexOf(TextGroundName)
        If Need_Move_j <> -1 Then
            ' Remove takes the group name, so every graphic added under that name on this display
            ' is removed together.
            DisplaysObject.StaticGraphics.Remove(TextGroundName)  '删除文本（同一个ZOrderOrderGroups值的地方会覆盖）
        End If
    End Sub

    ''' <summary>
    ''' 用VPP文件创建ICogTool对象，可以进行完全的控制，因为必要的接口已经有了，但是可能某些东西没有接口，暂时先有这些了没有的话，可以使用HC_Cog 函数。
    ''' </summary>
    ''' <param name="ICogTool_Path_VPP">VPP文件所在的路径，只能是VPP和CogToolGroup的VPP文件</param>
    Public Function HC_Cog_CreateICogTool_From_VPP(ByVal ICogTool_Path_VPP As String) As Cognex.VisionPro.ICogTool
        ' Same existence check as the other loaders. HC_CogGetImage relies on this function and
        ' casts its result further, so a Nothing from here reaches that cast.
        If Dir(ICogTool_Path_VPP) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("工具的VPP的文件如下路径不正确：").Append("<<<<-:").Append(ICogTool_Path_VPP).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
            ErrNow.Append("请查看是否将这个VPP文件放在这中路径下...").Append("《 本次初始化视觉失败！！！》.......")
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
            Return Nothing
        Else
            Try
                ' CType to ICogTool accepts any deserialized object that implements the interface;
                ' anything else throws into the Catch.
                Return CType(CogSerializer.LoadObjectFromFile(ICogTool_Path_VPP), ICogTool)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("ICogTool的VPP文件类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                     "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                     System.Environment.NewLine & System.Environment.NewLine & _
                                                     ICogTool_Path_VPP, "视觉文件VPP转换出错-：（lorlero）[用VPP路径创建ICogTool对象出错] ")
                Return Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' 把文件图片转成CogImage24Color,只能是bmp文件
    ''' </summary>
    ''' <param name="FileImagePath">文件图片路径</param>
    Public Function HC_Cog_FileImageTo_CogImage24Color(ByVal FileImagePath As String) As Cognex.VisionPro.CogImage24PlanarColor
        ' Returns Nothing with a message when the file is missing. The Bitmap below loads any
        ' format System.Drawing can open, not only BMP.
        If Dir(FileImagePath) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("创建CogImage24Color图片，如下路径不正确：").Append(FileImagePath)
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "出错：（lorlero）[报错] ")
            Return Nothing
        Else
            Dim b As Bitmap = Nothing
            Try
                ' A file that exists but cannot be decoded as an image throws here and returns
                ' Nothing after a message.
                b = New Bitmap(FileImagePath)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message & vbNewLine & _
                                                     "创建CogImage24Color图片，如下路径不正确：" & vbNewLine & FileImagePath, "出错了！！---lorlero")
                Return Nothing
            End Try
            ' The color image is built from the Bitmap before the Bitmap is disposed, so the order
            ' of these two lines matters.
            Dim imgto As CogImage24PlanarColor = New CogImage24PlanarColor(b)
            ' Disposing the Bitmap releases the file handle that New Bitmap(path) keeps open, so
            ' the image file can be moved or overwritten afterwards.
            b.Dispose()
            Return imgto
        End If
    End Function

    ''' <summary>
    ''' 把文件图片转成CogImage8Grey,只能是BMP文件
    ''' </summary>
    ''' <param name="FileImagePath">文件图片路径</param>
    Public Function HC_Cog_FileImageTo_CogImage8Grey(ByVal FileImagePath As String) As Cognex.VisionPro.CogImage8Grey
        ' Same flow as the color version, ending in a CogImage8Grey built from the Bitmap.
        If Dir(FileImagePath) = "" Then
            Dim ErrNow As New System.Text.StringBuilder
            ErrNow.Append("创建_CogImage8Grey图片，如下路径不正确：").Append(FileImagePath)
            System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "出错：（lorlero）[报错] ")
            Return Nothing
        Else
            Dim b As Bitmap = Nothing
            Try
                b = New Bitmap(FileImagePath)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message & vbNewLine & _
                                                     "创建CogImage24Color图片，如下路径不正确：" & vbNewLine & FileImagePath, "出错了！！---lorlero")
                Return Nothing
            End Try
            ' The grey image is built from the Bitmap before the Bitmap is disposed, so the order
            ' of these two lines matters.
            Dim imgto As CogImage8Grey = New CogImage8Grey(b)
            ' Disposing the Bitmap releases the file handle that New Bitmap(path) keeps open.
            b.Dispose()
            Return imgto
        End If
    End Function

    ''' <summary>
    ''' 保存CogImage图片文件 CogImage 只有图片 , 没有Record的标识(也可以保存在没有Record的，不过方便点)
    ''' </summary>
    ''' <param name="CogImage_">ICogImage各种图片都可以</param>
    ''' <param name="ImageFilePath">ima为JPG,或bmp,默认路径为C:\SaveImage.bmp</param>
    Public Sub HC_SaveCogImageTo_File(ByVal CogImage_ As Cognex.VisionPro.CogImage8Grey, Optional ByVal ImageFilePath As String = ("C:\SaveImage.bmp"))
        ' One of three overloads; VB picks this one when the argument's static type is
        ' CogImage8Grey, the color one for CogImage24PlanarColor, and the ICogImage one for any
        ' other image type. All three save the same way, to C:\SaveImage.bmp when no path is
        ' given.
        Try
            Using cogImageFileTool As New Cognex.VisionPro.ImageFile.CogImageFileTool()
                cogImageFileTool.InputImage = CogImage_
                ' The file is opened in Write mode after the input image is assigned; Run then
                ' writes that image.
                cogImageFileTool.Operator.Open(ImageFilePath, Cognex.VisionPro.ImageFile.CogImageFileModeConstants.Write)
                cogImageFileTool.Run()
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message + vbNewLine + "保存图片出出错了", "出错了！！---lorlero")
        End Try
        ' A full garbage collection is forced after every save, even one that failed, which adds
        ' time to each call when saving in a loop.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' 保存CogImage图片文件 CogImage 24 Color
    ''' </summary>
    ''' <param name="CogImage_">CogImage图片会自己识别图片类型.传进来的时候不能是CogToolGroup类型,换成ICogimage</param>
    ''' <param name="ImageFilePath">ima为JPG,或bmp,默认路径为C:\SaveImage.bmp</param>
    Public Sub HC_SaveCogImageTo_File(ByVal CogImage_ As Cognex.VisionPro.CogImage24PlanarColor, Optional ByVal ImageFilePath As String = ("C:\SaveImage.bmp"))
        ' Same save steps as the grey overload, selected when the argument is typed as
        ' CogImage24PlanarColor.
        Try
            Using cogImageFileTool As New Cognex.VisionPro.ImageFile.CogImageFileTool()
                cogImageFileTool.InputImage = CogImage_
                cogImageFileTool.Operator.Open(ImageFilePath, Cognex.VisionPro.ImageFile.CogImageFileModeConstants.Write)
                cogImageFileTool.Run()
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message + vbNewLine + "保存图片出出错了", "出错了！！---lorlero")
        End Try
        ' A full garbage collection is forced after every save, even one that failed.
        GC.Collect()
    End Sub
    ''' <summary>
    ''' 保存CogImage图片文件 CogImage 有 Record的标识(也可以保存没有Record的,不过方便点用CogImageFileTool来保存Image)
    ''' </summary>
    ''' <param name="CogImage_">传进来的时候不能是CogToolGroup类型,换成ICogimage</param>
    ''' <param name="ImageFilePath">ima为JPG,或bmp,默认路径为C:\SaveImage.bmp</param>
    Public Sub HC_SaveCogImageTo_File(ByVal CogImage_ As Cognex.VisionPro.ICogImage, Optional ByVal ImageFilePath As String = ("C:\SaveImage.bmp"))
        ' Catches every other ICogImage type; the image file tool receives the image as is.
        Try
            Using cogImageFileTool As New Cognex.VisionPro.ImageFile.CogImageFileTool()
                cogImageFileTool.InputImage = CogImage_
                cogImageFileTool.Operator.Open(ImageFilePath, Cognex.VisionPro.ImageFile.CogImageFileModeConstants.Write)
                cogImageFileTool.Run()
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message + vbNewLine + "保存图片出出错了", "出错了！！---lorlero")
        End Try
        ' A full garbage collection is forced after every save, even one that failed.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' 保存CogImage 带有Record的图片,(可以附带CogGraphicLabel文本，附带CogPolyLineSegment折线，附带其它构成图片的东西)，注意多次使用会占用用其CPU
    ''' </summary>
    ''' <param name="CogRecordDisplay_">传进来的时候,注意要带有Record的东西</param>
    ''' <param name="ImageFilePath">ima为JPG,或bmp,默认路径为C:\SaveImage.bmp</param>
    ''' <remarks>
    ''' 从CogRecordDisplay制作Bitmap -  演示   
    ''' http://www.cognex.com/zh-cn/downloads?searchtext=%e6%ad%a3%e7%a1%ae&amp;ctype=All&amp;docid=29896&amp;setfilter=%7b%7d&amp;psize=10&amp;pageno=1&amp;maxhits=100&amp;scope=support&amp;searchby=%e6%29896%e7%ad%83a%e7%a1%bbe&amp;resultcount=2 
    ''' http://limglobal.cognex.com/blacktoolsupport/Cognex%20Support/Cognex&#39;s%20Well%20Known%20Tech%20Notes/Screen_Shot_of_CogDisplay.htm 
    ''' http://limglobal.cognex.com/Cognex&#39;s%20Well%20Known%20Tech%20Notes/Screen_Shot_of_CogDisplay.htm
    ''' </remarks>
    Public Sub HC_SaveCogImage_WithRecord_To_File(ByVal CogRecordDisplay_ As Cognex.VisionPro.CogRecordDisplay, _
                                                  Optional ByVal ImageFilePath As String = ("C:\SaveImage.bmp"))
        Try
            ' The bitmap comes from the display's content with
            ' CogDisplayContentBitmapConstants.Image, not from the image object alone. Using
            ' disposes it after saving.
            Using bi As Bitmap = CType(CogRecordDisplay_.CreateContentBitmap(Cognex.VisionPro.Display.CogDisplayContentBitmapConstants.Image, Nothing, 0), Bitmap)
                ' The format is always BMP, whatever extension ImageFilePath has, so a path ending
                ' in .jpg still receives BMP data.
                bi.Save(ImageFilePath, System.Drawing.Imaging.ImageFormat.Bmp)
            End Using
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message + vbNewLine + "保存图片出出错了", "出错了！！---lorlero")
        End Try
        ' A full garbage collection is forced after every capture, even one that failed.
        GC.Collect()
    End Sub


    ''' <summary>
    ''' 获取显示的缩放系数，返回值为缩放的系统（比例），可以在位移的时候，把实际的坐标转换为像素坐标，实现单个镜头也能跟随的功能
    ''' </summary>
    ''' <param name="CogDisplayToShowBigger_in">这是CogDisplay的一个界面，用于显示view的</param>
    ''' <param name="ShowDistance_MM">比如要显示的距离,原像(原图片)的距离要多少嘿嘿</param>
    ''' <param name="ShowMoreXianShu">也可以默认为0,加多少线速,以免太刚好求处来的比例显示不全.同样是多少个毫米，(可以设置3displayer#来说明显示的视野范围是多少)</param>
    ''' <param name="Zoom_Out">缩放出来的值【执行完毕后】，(m mm)毫米 == (n pix)素，比如3mm=24像素,Zoom==8就是算出的结果,8倍，如果m SET 固定，除了ＣCD相机固定，整个不变</param>
    Public Sub GetDispayZoom( _
                            ByVal CogDisplayToShowBigger_in As CogRecordDisplay, _
                            ByVal ShowDistance_MM As Double, _
                            ByVal ShowMoreXianShu As Integer, _
                            ByRef Zoom_Out As Double)
        ' Only X of the mapped distance is used; TempVar_Y is filled by MapPoint but never enters
        ' the result.
        Dim TempVar_X, TempVar_Y As Double  '坐标X,坐标Y
        Dim TempTransform_1 As CogTransform2DLinear '这个用来转换# .
        ' The cast throws when the "#" to "." transform is not a CogTransform2DLinear; nothing
        ' here catches it, so the exception goes to the caller.
        TempTransform_1 = CType(CogDisplayToShowBigger_in.GetTransform("#", "."), CogTransform2DLinear)
        ' Maps the point (ShowDistance_MM, 0) from "#" to ".".
        TempTransform_1.MapPoint(ShowDistance_MM, 0, TempVar_X, TempVar_Y)

        '求出原图的点在显示图片上的，实际的坐标
        Dim real_Coords_shouj As New Coord_T_Coord.Coord_XY
        ' Maps the origin the same way, so subtracting the two points gives the mapped length of
        ' ShowDistance_MM.
        TempTransform_1.MapPoint(0, 0, real_Coords_shouj.X, real_Coords_shouj.Y)

        '求出原图的点在显示图片上的，需要显示的实际的坐标Length

        Dim Show_length_shouj As New Coord_T_Coord.Coord_XY(real_Coords_shouj.X - TempVar_X, real_Coords_shouj.Y - TempVar_Y)

        '把求出来的坐标系和实际的高宽得出的缩放系统
        Dim Zoom_width = (Math.Min(CogDisplayToShowBigger_in.Width, CogDisplayToShowBigger_in.Height) / (Math.Abs(Show_length_shouj.X) + ShowMoreXianShu))
        ' Zoom = min(Width, Height) / (|dx| + ShowMoreXianShu). With a 400 x 300 display, |dx| =
        ' 40 and ShowMoreXianShu = 10, the result is 300 / 50 = 6. The division is done in Double,
        ' so a zero denominator yields Infinity instead of an exception.
        Zoom_Out = Zoom_width
    End Sub

    ''' <summary>
    ''' 用于CogDisplay的图片大小(镜头宽高),不是视野宽高,以方便计算最大的放大倍数(保证图片放大后能正好显示完),用于显示最大能移动到那
    ''' </summary>
    ''' <param name="CogDisplayToShowBigger_in">需要知道大小的CogDisplay</param>
    ''' <param name="PicSize_MM_Out">【执行完毕后】输出的大小，毫米宽高，Length   Length(毫米)</param>
    Public Sub CogDisplayGetImageMM(ByVal CogDisplayToShowBigger_in As CogRecordDisplay, _
                                    ByRef PicSize_MM_Out As Coord_T_Coord.Coord_XY)
        ' With no image on the display the sub returns and leaves PicSize_MM_Out as the caller
        ' passed it.
        If Not CogDisplayToShowBigger_in.Image Is Nothing Then

            Dim TempTransform_1 As CogTransform2DLinear
            ' This transform runs from "." to "#", the reverse of the one used by GetDispayZoom
            ' and CogDisplayShowBiggerImage.
            TempTransform_1 = CType(CogDisplayToShowBigger_in.GetTransform(".", "#"), CogTransform2DLinear)
            ' With Dim ... As New, each of the three variables gets its own Coord_XY instance.
            Dim orign_coords_shouj, width_coords_shouj, height_coords_shouj As New Coord_T_Coord.Coord_XY
            '求出原图的点在显示图片上的，实际的坐标
            '原点
            TempTransform_1.MapPoint(0, 0, orign_coords_shouj.X, orign_coords_shouj.Y)
            '下一点
            TempTransform_1.MapPoint(CogDisplayToShowBigger_in.Image.Width, 0, width_coords_shouj.X, width_coords_shouj.Y)
            ' The corners (0,0), (Width,0) and (0,Height) of the image are mapped so that the two
            ' edge lengths can be measured in the target space.
            TempTransform_1.MapPoint(0, CogDisplayToShowBigger_in.Image.Height, height_coords_shouj.X, height_coords_shouj.Y)

            ' Width and height are the distances from the mapped origin to the two mapped corners,
            ' as computed by Coord_XY.GetLongOfTwoPoint.
            PicSize_MM_Out.X = Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(orign_coords_shouj, width_coords_shouj) '求出距离差
            PicSize_MM_Out.Y = Coord_T_Coord.Coord_XY.GetLongOfTwoPoint(orign_coords_shouj, height_coords_shouj)
        End If
    End Sub

    ''' <summary>
    ''' CogDisplay是片机的镜头，CogDisplay同时显示图片缩小,放大的时候确定中点跟随
    ''' </summary>
    ''' <param name="CogDisplayToShowBigger_in">这是CogDisplay的一个界面</param>
    ''' <param name="ToShowBigerPointMM">在 CogDisplay 上需要显示 (最大的位置) 的坐标,从左下角开始算,像素(或毫米)</param>
    ''' <param name="BiggerPercent_in">放大系数,传入一个倍数系统就可以了,假如放大2就是 2*原像素显示出来, 一定要大于等于 1</param>
    Public Sub CogDisplayShowBiggerImage(ByVal CogDisplayToShowBigger_in As CogRecordDisplay, _
                                         ByVal ToShowBigerPointMM As Coord_T_Coord.Coord_XY, _
                                         ByVal BiggerPercent_in As Double)
        ' Does nothing when the display has no image, because the transforms below come from the
        ' displayed image.
        If Not CogDisplayToShowBigger_in.Image Is Nothing Then
            Dim TempVar_X, TempVar_Y As Double  '坐标X,坐标Y
            Dim TempTransform_1 As CogTransform2DLinear
            TempTransform_1 = CType(CogDisplayToShowBigger_in.GetTransform("#", "."), CogTransform2DLinear)
            ' Maps the requested point from "#" to "."; the origin is mapped next with the same
            ' transform.
            TempTransform_1.MapPoint(ToShowBigerPointMM.X, ToShowBigerPointMM.Y, TempVar_X, TempVar_Y)
            '求出原图的点在显示图片上的，实际的坐标
            Dim real_Coords_shouj As New Coord_T_Coord.Coord_XY
            TempTransform_1.MapPoint(0, 0, real_Coords_shouj.X, real_Coords_shouj.Y)
            '求出原图的点在显示图片上的，需要显示的实际的坐标Length
            Dim Show_length_shouj As New Coord_T_Coord.Coord_XY(real_Coords_shouj.X - TempVar_X, real_Coords_shouj.Y - TempVar_Y)
            ' Only values of zero or below are replaced by 1; a value such as 0.5 passes through
            ' unchanged and zooms out.
            If BiggerPercent_in <= 0 Then BiggerPercent_in = 1  '传进来的值不大于0，强制为1
            ' Pan is set before Zoom, so both values are in place once the sub returns.
            CogDisplayToShowBigger_in.PanX = Show_length_shouj.X '设置显示的位置(大到一定程度就能显示)
            CogDisplayToShowBigger_in.PanY = Show_length_shouj.Y
            CogDisplayToShowBigger_in.Zoom = BiggerPercent_in '要放大的值全部设置了
        End If
    End Sub

    ''' <summary>
    ''' 获取灰度和相机可以获取到的灰度到图片,最终获取到0到255灰度，这里有255  - 获取到的值
    ''' </summary>
    ''' <remarks>
    ''' 好像是或取过程中出现错误，有些时候正确。
    ''' 
    ''' 服务器，连接通信，相机开始获取，处理结果，触发，相机获取，处理触发，显示图片，CogRecord,FIFO,相机初始化，
    ''' 有些时候函数在运行的时候，是在ＤＩＳＰＬＡＹ运行的时候，是在ＮＥＷ．RUN运行的时候，但是到ＤＩＳＰＬＡＹ被卡住
    ''' </remarks>
    Public Class HC_CogGetImage
        ''' <summary>
        ''' Public so callers can use the fifo directly. It stays Nothing when loading or casting
        ''' failed in the constructor, and StartGetImage then fails on it.
        ''' </summary>
        Public mAcqFifo As ICogAcqFifo = Nothing  '定义相机对象
        ''' <summary>
        ''' Starts True so the first StartGetImage is allowed; callers read it to tell whether an
        ''' acquisition is still in progress.
        ''' </summary>
        Public GetImageFinish As Boolean = True  '用于判断是否获取图片完毕，用于判断相机获取瓶颈
        ''' <summary>
        ''' Raised from the fifo's Complete handler with the acquired image; the delegate type
        ''' Finish_GetImageEvent sets the handler signature.
        ''' </summary>
        Public Event GetImage_ed As Finish_GetImageEvent '获取图片完成，交出图片
        ''' <summary>
        ''' 初始化获取,获取相机的句柄内容，从VPP文件
        ''' </summary>
        ''' <param name="Fifo_VPP_Path">这是对象的VPP文件</param>
        Public Sub New(ByVal Fifo_VPP_Path As String)
            ' A missing file shows a message and calls Application.Exit.
            If Dir(Fifo_VPP_Path) = "" Then
                Dim ErrNow As New System.Text.StringBuilder
                ErrNow.Append("CogAcqFifo的VPP文件的如下路径不正确：").Append("<<<<-:").Append(Fifo_VPP_Path).Append("->>>>>").Append(System.Environment.NewLine).Append(System.Environment.NewLine)
                ErrNow.Append("请查看是否将VPP文件放在这中路径下...").Append("《 相机初始化视觉失败！！！》.......")
                System.Windows.Forms.MessageBox.Show(ErrNow.ToString, "路径不对提示：（lorlero） ")
                Windows.Forms.Application.Exit()
            End If
            Try
                ' The loader already catches its own errors and returns Nothing, and CType of
                ' Nothing is Nothing, so this Catch mainly receives a loaded object that does not
                ' implement ICogAcqFifo.
                mAcqFifo = CType(HC_Cog_CreateICogTool_From_VPP(Fifo_VPP_Path), ICogAcqFifo)  '初始化视觉工具 - 到CogFunction.VB
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("CogAcqFifo的VPP文件类型转换出错:" & ex.Message & System.Environment.NewLine & _
                                                     "------前面的类型为:当前VPP文件格式，后面的类型为:目标类型格式：(VPP路径如下：)" & _
                                                     System.Environment.NewLine & System.Environment.NewLine & _
                                                     Fifo_VPP_Path, "视觉文件VPP转换出错-：（lorlero）[用VPP来相机初始化出错] ")
                Windows.Forms.Application.Exit()
            End Try
            ' Complete is raised after each acquisition finishes. The handler is attached once per
            ' instance, when a fifo was loaded.
            If Not mAcqFifo Is Nothing Then AddHandler mAcqFifo.Complete, AddressOf Fifo_GetImageFinish
        End Sub
        ''' <summary>
        ''' 完成的话，执行这个函数，完成标识为True,可以再来新的获取图片的请求了
        ''' </summary>
        ''' <param name="sender">Object</param>
        ''' <param name="e"> Cognex.VisionPro.CogCompleteEventArgs</param>
        Private Sub Fifo_GetImageFinish(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogCompleteEventArgs)
            ' The flag is set before the event is raised, so a GetImage_ed handler may call
            ' StartGetImage again straight away.
            GetImageFinish = True
            ' Handlers receive e.Image from the completed acquisition.
            RaiseEvent GetImage_ed(e.Image)
        End Sub
        ''' <summary>
        '''  不要保存到VPP文件,相机获取方案，会写保存图片，搞不好要的ｖｐｐ文件要破坏，一次读
        ''' </summary>
        ''' <remarks>
        ''' 服务器，连接通信，相机开始获取，处理结果，触发，相机获取，处理触发，显示图片，CogRecord,FIFO,相机初始化，
        ''' </remarks>
        Public Sub StartGetImage()
            ' The flag goes False before the flush, and the Complete handler sets it back. When Flush
            ' or StartAcquire throws, the flag is set back and the error goes on to the caller.
            GetImageFinish = False          '获取图片完成标识
            Try
                ' Flush drops any acquisitions still pending on the fifo before a new one is
                ' started.
                mAcqFifo.Flush()
                mAcqFifo.StartAcquire()
            Catch e As Exception
                ' The message is shown before the flag is reset and the exception is rethrown, so
                ' the caller still has to handle the error.
                System.Windows.Forms.MessageBox.Show(e.Message)  '空白提示错误
                GetImageFinish = True
                ' Throw without an argument rethrows the original exception with its stack trace.
                Throw
            End Try
        End Sub
    End Class

End Module
