' Places, selects and arrays numbered point marks on a VisionPro record display. PinTuZhenLei
' works on a list of HC_CogCircle marks that the caller supplies. Adding a mark re-shows the first
' hidden circle, and deleting a mark hides it again. A circle's colour (blue for selected, red for
' not) is the selection state that the select, delete and array commands read. The class extends
' the display's context menu and stores the image point of the last right-click for the add and
' array commands. It also turns a Ctrl+drag rectangle drawn by Draw_RecPic into selection or
' deselection. DisplayLiveCross and DisplayCrossAdd_WithSelect draw a crosshair that follows the
' mouse, and the second one can also pin a cross where the user clicks.
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro
Imports Cognex.VisionPro.ImageProcessing
Imports Cognex.VisionPro.PMAlign
Imports System.Windows.Forms

Public Module C_PinTu

    ''' <summary>
    ''' The circle colour is the selection state. SelectColor (blue) means selected and
    ''' NoSelectColor (red) means not selected. Every select, invert, delete and array command
    ''' compares Color against these two values.
    ''' </summary>
    Private SelectColor As Cognex.VisionPro.CogColorConstants = Cognex.VisionPro.CogColorConstants.Blue
    Private NoSelectColor As Cognex.VisionPro.CogColorConstants = Cognex.VisionPro.CogColorConstants.Red
    ''' <summary>
    ''' These are the line width in screen pixels and the radius used whenever a mark is initialised
    ''' or re-enabled.
    ''' </summary>
    Private CircleWith As Int32 = 4
    Private CircleRadius As Int32 = 10

    Public Class PinTuZhenLei
        ''' <summary>
        ''' Tracks the Ctrl+drag rectangle. CogDisplayPic_MouseUp reads its control-space corners
        ''' and its drag direction.
        ''' </summary>
        Public Draw_RecPic_Object As New C_PinTu.Draw_RecPic(Color.Green)
    
        Private CogRecordDisplay_Inside As Cognex.VisionPro.CogRecordDisplay
        ''' <summary>
        ''' The active mark list. Counting and array loops start at index 1. Slots are fetched by
        ''' CurrentNumber used as the list index, so each circle is expected to sit at the index
        ''' equal to its number.
        ''' </summary>
        Public AllPointMarkPoint As New ArrayList
        Dim FormProduceAddHelper_Dir_Object As New FormProduceAddHelper_Dir

        ''' <summary>
        ''' Image-space position of the last right-click. CogDisplayPic_MouseDown fills it, and the
        ''' add-point and array-direction commands use it.
        ''' </summary>
        Private MouseDownPoint As New Coord_T_Coord.Coord_XY
        Private WithEvents Item_AddPoint As New System.Windows.Forms.ToolStripMenuItem

        'inPut para
        Private PointTypeNameInside As String

        Private WithEvents Item_AddPoint_Dir As New System.Windows.Forms.ToolStripMenuItem

        '以下是图片右键菜单设置
        Private WithEvents Item_SelectAll As New System.Windows.Forms.ToolStripMenuItem '全部选择
        Private WithEvents Item_SelectInvent As New System.Windows.Forms.ToolStripMenuItem '反选
        Private WithEvents Item_SelectNothing As New System.Windows.Forms.ToolStripMenuItem '取消选择
        Private WithEvents Item_Delete As New System.Windows.Forms.ToolStripMenuItem '删除选择
        Private WithEvents Item_DeleteAllNowContrl As New System.Windows.Forms.ToolStripMenuItem '删除已添加的Mark点
        Private WithEvents Item_DeleteAll1PasteAndMark As New System.Windows.Forms.ToolStripMenuItem '删除贴合点和Mark点
        Private WithEvents Item_Note1 As New System.Windows.Forms.ToolStripMenuItem '备注：只对可见的进行操作
        Private toolStripSeparator1 As New ToolStripSeparator
        Private toolStripSeparator2 As New ToolStripSeparator
        Private toolStripSeparator3 As New ToolStripSeparator

        ''' <summary>
        ''' Switches to another mark list. The current list is dimmed with SetEnable(False) before
        ''' the new list is enabled, so passing in the same list leaves its marks enabled.
        ''' </summary>
        Public Sub SetNewPramInitionAndEnableOld(ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)
            For Each Item As HC_CogCircle In Me.AllPointMarkPoint
                Item.SetEnable(False)
            Next
            For Each Item As HC_CogCircle In AllPointMarkPoint_In
                Item.SetEnable(True)
            Next
            SetNewPramInition(AllPointMarkPoint_In, PointTypeName)
        End Sub

        ''' <summary>
        ''' Keeps the caller's list reference instead of a copy, so later adds and deletes change
        ''' the caller's circles. The menu captions are rebuilt with the point type name.
        ''' </summary>
        Private Sub SetNewPramInition(ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)
            AllPointMarkPoint = AllPointMarkPoint_In
            PointTypeNameInside = PointTypeName
            Item_AddPoint.Text = "添加一个" & PointTypeNameInside & "点"
            Item_DeleteAllNowContrl.Text = "B5、删除已添加的  " & PointTypeNameInside & "点"
        End Sub

        ''' <summary>
        ''' Adapts the display's built-in context menu, then inserts the custom add and selection
        ''' commands at the top. It changes the menu of the display that is passed in, so it should
        ''' run once per display.
        ''' </summary>
        Private Sub CogDisplay_ContextMenuStripInsdie(ByVal CogRecordDisplayIn As CogRecordDisplay)
            '系统右键菜单
            For Each ItemIN As System.Windows.Forms.ToolStripItem In CogRecordDisplayIn.ContextMenuStrip.Items
                ' Built-in items are matched by their exact caption, including the accelerator
                ' marker. An item whose caption differs in any way is left unchanged.
                Select Case ItemIN.Text
                    Case "放大(&I)", "缩小(&O)", "像素网格(&G)", "子像素网格(&S)", "显示工具提示(&T)", "缩放齿轮(&W)", _
                        "适合图像与图形(&I)", "缩放 100%(&Z)", "图像自动适应(&A)", "图像自动适合图形(&I)", _
                        "保持图像区域(&M)"
                        ItemIN.Visible = False
                    Case "指针(&P)"
                        ItemIN.Text = "1、鼠标指针【可框选多个点】"
                    Case "平移(&A)"
                        ItemIN.Text = "2、手动平移"
                    Case "适合图像(&F)"
                        ItemIN.Text = "3、适合图像"
                    Case "颜色图(&C)..."
                        ItemIN.Text = "4、颜色筛选"
                    Case "将图像保存到文件(&F)..."
                        ItemIN.Text = "5、保存图片到文件"
                End Select
            Next

            '自定义右键菜单
            Me.Item_AddPoint.Font = New System.Drawing.Font("宋体", 10.5, System.Drawing.FontStyle.Bold)
            Me.Item_AddPoint.BackColor = System.Drawing.Color.Khaki


            Me.Item_AddPoint_Dir.Text = "设置阵列方向点"
            Me.Item_AddPoint_Dir.Font = New System.Drawing.Font("宋体", 10.5, System.Drawing.FontStyle.Bold)
            Me.Item_AddPoint_Dir.BackColor = System.Drawing.Color.Khaki


            Item_Note1.Text = "*说明：【选中为蓝色，未选为红色】"
            Item_Note1.Enabled = False
            Item_SelectAll.Text = "B1、全部选择"
            Item_SelectInvent.Text = "B2、反选"
            Item_SelectNothing.Text = "B3、取消选择"
            Item_Delete.Text = "B4、删除选择"
            Me.Item_DeleteAll1PasteAndMark.Text = "B6、删除全部：贴合点和Mark点"
            Dim theColor As Color = Color.DarkGray
            Me.Item_Note1.BackColor = theColor
            Me.Item_SelectAll.BackColor = theColor
            Me.Item_SelectInvent.BackColor = theColor
            Me.Item_SelectNothing.BackColor = theColor
            Me.Item_Delete.BackColor = theColor
            Me.Item_DeleteAllNowContrl.BackColor = theColor
            Me.Item_DeleteAll1PasteAndMark.BackColor = theColor

            ' Each insert goes at a running index, so the custom items appear above every built-in
            ' item, in the order they are written here.
            Dim Num_ItemInster = 0
            '上面插入横线
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.toolStripSeparator1)
            Num_ItemInster = Num_ItemInster + 1

            '上面插入添加点
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_AddPoint)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_AddPoint_Dir)
            Num_ItemInster = Num_ItemInster + 1

            '中间
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.toolStripSeparator2)
            Num_ItemInster = Num_ItemInster + 1


            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_Note1)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_SelectAll)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_SelectInvent)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_SelectNothing)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_Delete)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_DeleteAllNowContrl)
            Num_ItemInster = Num_ItemInster + 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.Item_DeleteAll1PasteAndMark)
            Num_ItemInster = Num_ItemInster + 1

            '下面插入横线
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(Num_ItemInster, Me.toolStripSeparator3)
            Num_ItemInster = Num_ItemInster + 1
        End Sub

        ''' <summary>
        ''' Scans the marks from index 1 in one pass. It returns the number of visible marks, the
        ''' highest CurrentNumber among them, the number of the first hidden mark, and how many
        ''' visible marks are blue. WitchNumberToAdd is written only when a hidden mark exists;
        ''' otherwise it keeps the caller's value. Example: marks 1–3 visible (two of them blue), 4
        ''' hidden, 5 visible gives count 4, max 5, next slot 4 and blue count 2.
        ''' </summary>
        Public Sub GetVisableCountMark(ByRef VisableTrueCount As Integer, ByRef NumberMax As Integer, _
                   ByRef WitchNumberToAdd As Integer, ByRef ColorBlueCounts As Integer)
            Dim CountInsidel As Integer = 0
            Dim MaxNumber As Integer = 0
            Dim RepectIn As Boolean = False
            Dim blueCounts As Integer = 0
            For i As Integer = 1 To AllPointMarkPoint.Count - 1 'Mark点的索引从1开始，0是预留的
                Dim c As HC_CogCircle = AllPointMarkPoint.Item(i)
                If c.Visible Then
                    CountInsidel = CountInsidel + 1
                    If c.CurrentNumber > MaxNumber Then MaxNumber = c.CurrentNumber
                    '20161114添加，要获取蓝色的数量
                    If c.Color = SelectColor Then
                        blueCounts = blueCounts + 1
                    End If
                End If
                ' RepectIn latches at the first hidden mark, so later hidden marks do not
                ' overwrite the reported free slot.
                If c.Visible = False And RepectIn = False Then
                    RepectIn = True
                    WitchNumberToAdd = c.CurrentNumber
                End If
            Next
            NumberMax = MaxNumber
            VisableTrueCount = CountInsidel
            ColorBlueCounts = blueCounts
        End Sub


        ''' <summary>
        ''' Does not create a circle. It reuses the first hidden mark: SetInition moves it to
        ''' LocationXY, registers its graphics and colours it red, and Visable_HC then shows it.
        ''' </summary>
        Public Sub AddNewPointMark(ByVal LocationXY As Coord_T_Coord.Coord_XY)

            '添加之前检测当前显示的数量是否超过最高点的数量，当前最高Num序号
            Dim NowCountVisable As Integer
            Dim NowMaxNumberWithIncludeNon_visable As Integer
            Dim NextCanSetToWituhVisable As Integer
            Dim blueCount As Integer
            GetVisableCountMark(NowCountVisable, NowMaxNumberWithIncludeNon_visable, NextCanSetToWituhVisable, blueCount)

            ' The free slot's number must not exceed Count - 3. Example: a list of 53 entries
            ' accepts slots up to 50. If the first hidden mark is number 51, the add is refused
            ' with a message and nothing changes.
            If NextCanSetToWituhVisable > AllPointMarkPoint.Count - 3 Then '0,1,2，除去00，01，02（这三个是放贴合电路板用的）
                MessageBox.Show("添加失败，因为最多不能添加超过 " & AllPointMarkPoint.Count - 3 & " 个点！")
                Exit Sub
            End If
            '继续执行
            Dim aCogCircleHC As C_PinTu.HC_CogCircle = AllPointMarkPoint.Item(NextCanSetToWituhVisable)
            aCogCircleHC.SetInition(LocationXY)
            aCogCircleHC.Visable_HC(True)
        End Sub

        ''' <summary>
        ''' A right press maps the control pixel from display space "*" to image space ".". The menu
        ''' commands opened by that same click then get the position in image coordinates.
        ''' </summary>
        Private Sub CogDisplayPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Right
                    Dim t As CogTransform2DLinear = CogRecordDisplay_Inside.GetTransform(".", "*")
                    t.MapPoint(e.X, e.Y, MouseDownPoint.X, MouseDownPoint.Y)
                Case System.Windows.Forms.MouseButtons.Left
                    '左键按下代表要进行多选
            End Select
        End Sub

        ''' <summary>
        ''' Completes a Ctrl+drag box selection. Each visible mark's centre is mapped to control
        ''' pixels and tested against the rectangle corners that Draw_RecPic recorded. A mark inside
        ''' the box turns blue if the drag went left-to-right and red if it went right-to-left. A
        ''' mark outside the box keeps its colour.
        ''' </summary>
        Private Sub CogDisplayPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            If My.Computer.Keyboard.CtrlKeyDown = True Then
                For Each Coghccircle As C_PinTu.HC_CogCircle In AllPointMarkPoint
                    If Coghccircle.Visible = True Then
                        Dim p As Point = Coghccircle.GetLocationInForm()
                        Dim RtnBoo As Boolean = IsPointInRectangle(p, Me.Draw_RecPic_Object.theRectanglePointInContrl_Start, Me.Draw_RecPic_Object.theRectanglePointInContrl_End)
                        If RtnBoo = True Then
                            Coghccircle.Selected = False 'False 没有矩形蓝框
                            ' Pending window messages are processed after the display highlight is
                            ' cleared and before the colour change.
                            Application.DoEvents()
                            If Me.Draw_RecPic_Object.IsSelect_Right_AddOne = True Then
                                Coghccircle.Color = SelectColor
                            Else
                                Coghccircle.Color = NoSelectColor
                            End If
                        End If
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Returns True when mousePoint lies in the box spanned by the two corners, whichever way
        ''' the box was dragged. Each block handles one drag direction, and edges count as inside.
        ''' The direction tests are strict, so a box with zero width or height never contains a
        ''' point. Example: start (50,40), end (10,10) and point (30,20) match the third block and
        ''' return True.
        ''' </summary>
        Public Function IsPointInRectangle(ByVal mousePoint As Point, ByVal startPoint As Point, ByVal endPoint As Point) As Boolean
            Dim Result As Boolean = False
            If (endPoint.X > startPoint.X) And (endPoint.Y > startPoint.Y) Then
                If mousePoint.X >= startPoint.X And mousePoint.X <= endPoint.X Then
                    If mousePoint.Y >= startPoint.Y Then
                        If mousePoint.Y <= endPoint.Y Then
                            Result = True
                        End If
                    End If
                End If
            End If

            If (endPoint.X < startPoint.X) And (endPoint.Y > startPoint.Y) Then
                If mousePoint.X <= startPoint.X And mousePoint.X >= endPoint.X Then
                    If mousePoint.Y >= startPoint.Y Then
                        If mousePoint.Y <= endPoint.Y Then
                            Result = True
                        End If
                    End If
                End If
            End If

            If (endPoint.X < startPoint.X) And (endPoint.Y < startPoint.Y) Then
                If mousePoint.X <= startPoint.X And mousePoint.X >= endPoint.X Then
                    If mousePoint.Y <= startPoint.Y Then
                        If mousePoint.Y >= endPoint.Y Then
                            Result = True
                        End If
                    End If
                End If
            End If

            If (endPoint.X > startPoint.X) And (endPoint.Y < startPoint.Y) Then
                If mousePoint.X >= startPoint.X And mousePoint.X <= endPoint.X Then
                    If mousePoint.Y <= startPoint.Y Then
                        If mousePoint.Y >= endPoint.Y Then
                            Result = True
                        End If
                    End If
                End If
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Makes arrayed copies. The vector from the base mark chosen in the dialog to the
        ''' right-click point is split into CopyCounts equal steps. Each selected visible mark gets
        ''' one copy at each step.
        ''' </summary>
        Private Sub Item_AddPoint_Dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_AddPoint_Dir.Click
            '获取方向点

            '要判断有没有选择GridIndex如果没有选择则默认为是全部选择
            Dim NowCountVisable As Integer
            Dim NowMaxNumberWithIncludeNon_visable As Integer
            Dim NextCanSetToWituhVisable As Integer
            Dim blueCount As Integer
            GetVisableCountMark(NowCountVisable, NowMaxNumberWithIncludeNon_visable, NextCanSetToWituhVisable, blueCount)
            ' When nothing is selected, the user can either select every visible mark and
            ' continue, or cancel the command.
            If blueCount < 1 Then
                Dim RtnSelectAll As DialogResult = MessageBox.Show("你选择的阵列的点为0个，无法阵列添加！" & Chr(10) & Chr(13) & Chr(10) & "选择 是  ：帮你选择全部，并阵列" & Chr(10) & "选择 否 ：会取消阵列", "请选择操作方式：", MessageBoxButtons.YesNo)
                If RtnSelectAll = Windows.Forms.DialogResult.Yes Then
                    '选择全部
                    For Each Item As C_PinTu.HC_CogCircle In AllPointMarkPoint
                        If Item.Visible = True Then
                            Item.Color = SelectColor
                        End If
                    Next
                Else
                    Exit Sub
                End If
            End If

            '进行数量选择
            Me.FormProduceAddHelper_Dir_Object.BaseNumber = 1
            Me.FormProduceAddHelper_Dir_Object.CopyCounts = 1
            Me.FormProduceAddHelper_Dir_Object.ShowDialog(CogRecordDisplay_Inside)
            Dim result As DialogResult = Me.FormProduceAddHelper_Dir_Object.RetResult
            Dim BaseNumber As Integer = Me.FormProduceAddHelper_Dir_Object.BaseNumber
            Dim CopyCounts As Integer = Me.FormProduceAddHelper_Dir_Object.CopyCounts
            If result = Windows.Forms.DialogResult.No Then
                MessageBox.Show("已经放弃操作！")
                Exit Sub
            End If

            '上面执行完毕后才执行这一句

            Dim Point_Start As New Coord_T_Coord.Coord_XY '基准点
            ' BaseNumber is used directly as the list index, so it picks the mark in that slot as
            ' the start of the direction vector.
            Dim c As C_PinTu.HC_CogCircle = AllPointMarkPoint.Item(BaseNumber)
            Point_Start.X = c.CenterX
            Point_Start.Y = c.CenterY

            Dim Point_End As New Coord_T_Coord.Coord_XY(MouseDownPoint.X, MouseDownPoint.Y) '方向点

            ' The difference is formatted to three decimals and converted back before dividing.
            ' Example: base (100,100), right-click (400,250) and CopyCounts 3 give PlusX 100 and
            ' PlusY 50. A selected mark at (20,30) then gets copies at (120,80), (220,130) and
            ' (320,180).
            Dim PlusX As Double = ((Point_End.X - Point_Start.X).ToString("0.000") / CopyCounts)
            Dim PlusY As Double = ((Point_End.Y - Point_Start.Y).ToString("0.000") / CopyCounts)
            '从BaseNumber开始 全部遍历所有添加
            For j As Integer = 1 To CopyCounts
                For i As Integer = 1 To AllPointMarkPoint.Count - 1 'Mark点的索引从1开始，0是预留的
                    Dim c1 As HC_CogCircle = AllPointMarkPoint.Item(i)
                    If c1.Visible = True And c1.Color = SelectColor Then '只对选择的进行阵列 
                        Dim blueCount1 As Integer
                        Dim Coord_XY_AddIncrease As New Coord_T_Coord.Coord_XY
                        Coord_XY_AddIncrease.X = c1.CenterX + PlusX * j
                        Coord_XY_AddIncrease.Y = c1.CenterY + PlusY * j


                        '添加之前检测当前显示的数量是否超过最高点的数量，当前最高Num序号
                        Dim NowCountVisable1 As Integer
                        Dim NowMaxNumberWithIncludeNon_visable1 As Integer
                        Dim NextCanSetToWituhVisable1 As Integer
                        ' The limit is checked again before each add. When no slot within the
                        ' limit is free, the command stops with a message and the copies already
                        ' made are kept.
                        GetVisableCountMark(NowCountVisable1, NowMaxNumberWithIncludeNon_visable1, NextCanSetToWituhVisable1, blueCount1)

                        If NextCanSetToWituhVisable1 > AllPointMarkPoint.Count - 3 Then '0,1,2，除去00，01，02（这三个是放贴合电路板用的）
                            MessageBox.Show("添加失败，因为最多不能添加超过 " & AllPointMarkPoint.Count - 3 & " 个点！")
                            Exit Sub
                        End If

                        Me.AddNewPointMark(Coord_XY_AddIncrease)
                    End If
                Next
            Next


            '最后全部取消蓝色
            For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                If c1.Visible Then
                    c1.Color = NoSelectColor
                End If
            Next


        End Sub

        ''' <summary>
        ''' Adds the mark at the right-click position stored by CogDisplayPic_MouseDown.
        ''' </summary>
        Private Sub AddPointItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_AddPoint.Click
            AddNewPointMark(MouseDownPoint)
        End Sub
        ''' <summary>
        ''' Select, invert and clear only touch visible marks. Hidden slots keep whatever colour
        ''' they had.
        ''' </summary>
        Private Sub Item_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_SelectAll.Click
            For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                If c1.Visible Then
                    c1.Color = SelectColor
                End If
            Next
        End Sub
        ''' <summary>
        ''' Any visible mark that is not red becomes red, including a cyan mark from a disabled
        ''' list. Only red marks become blue.
        ''' </summary>
        Private Sub Item_SelectInvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_SelectInvent.Click
            For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                If c1.Visible Then
                    If c1.Color = NoSelectColor Then
                        c1.Color = SelectColor
                    Else
                        c1.Color = NoSelectColor
                    End If
                End If
            Next
        End Sub

        Private Sub Item_SelectNothing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_SelectNothing.Click
            For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                If c1.Visible Then
                    c1.Color = NoSelectColor
                End If
            Next
        End Sub

        ''' <summary>
        ''' Hides the selected marks. They stay blue while hidden, but GetVisableCountMark counts
        ''' only visible marks, and SetInition turns a mark red when it is reused.
        ''' </summary>
        Private Sub Item_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_Delete.Click
            For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                If c1.Visible Then
                    If c1.Color = SelectColor Then
                        c1.Visable_HC(False)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' After confirmation, every visible mark is reset to red and hidden, so all of them become
        ''' free slots again.
        ''' </summary>
        Private Sub Item_DeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_DeleteAllNowContrl.Click
            Dim result As System.Windows.Forms.DialogResult = MessageBox.Show("你确定要删除全部吗？", "", MessageBoxButtons.YesNo)
            If result = Windows.Forms.DialogResult.Yes Then
                For Each c1 As HC_CogCircle In Me.AllPointMarkPoint
                    If c1.Visible Then
                        c1.Color = NoSelectColor
                        c1.Visable_HC(False)
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' The click is only forwarded to subscribers. This class removes nothing itself.
        ''' </summary>
        Public Event DeleteAll1PasteAndMark_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Private Sub Item_DeleteAll1PasteAndMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Item_DeleteAll1PasteAndMark.Click
            RaiseEvent DeleteAll1PasteAndMark_Click(sender, e)
        End Sub

        ''' <summary>
        ''' If the display has no image, the user is warned but setup still continues. The drag
        ''' helper gets the panel first, then the menu is extended, the list is bound and the mouse
        ''' handlers are attached.
        ''' </summary>
        Public Sub New(ByVal Panel_IN As Cognex.VisionPro.CogRecordDisplay, ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)
            CogRecordDisplay_Inside = Panel_IN
            If Panel_IN.Image Is Nothing Then
                MessageBox.Show("拼图中无图片，无法执行操作！")
            End If

            '辅助画矩形框代码

            Draw_RecPic_Object.SetPanel(Panel_IN)
            CogDisplay_ContextMenuStripInsdie(Panel_IN)
            SetNewPramInition(AllPointMarkPoint_In, PointTypeName)
            AddHandler Panel_IN.MouseDown, AddressOf CogDisplayPic_MouseDown
            AddHandler Panel_IN.MouseUp, AddressOf CogDisplayPic_MouseUp
        End Sub
    End Class

    ''' <summary>
    ''' A numbered circle mark with its own cross marker and number label. SetInition adds all three
    ''' to the display's interactive graphics under keys that end in GroupName.
    ''' </summary>
    Public Class HC_CogCircle
        Inherits CogCircle
        Public cogLable As New CogGraphicLabel
        Public cross As New CogPointMarker
        Public CurrentNumber As Integer
        ''' <summary>
        ''' The type string plus the number, e.g. "P" &amp; 7 gives "P7". Two circles with the same
        ''' type and number share graphic keys, so the later SetInition replaces the earlier
        ''' circle's graphics.
        ''' </summary>
        Public GroupName As String

        Public DisplayIn As CogRecordDisplay
        ''' <summary>
        ''' Label font size: 17, unless the four-argument constructor supplies another value.
        ''' </summary>
        Private LableFontSize_inside As Single = 17

        ''' <summary>
        ''' SetEnable(True) clears this flag. While it is False, OnChanged undoes the next selection
        ''' of the circle and then sets the flag back to True.
        ''' </summary>
        Private IsCandBeSelect As Boolean = True

        ''' <summary>
        ''' Maps the centre from image space "." to display pixels "*". The result is returned as an
        ''' integer Point, so fractional pixels are rounded.
        ''' </summary>
        Public Function GetLocationInForm() As Point
            Dim GetLocation As Point

            Dim t As CogTransform2DLinear = DisplayIn.GetTransform("*", ".")
            t.MapPoint(Me.CenterX, Me.CenterY, GetLocation.X, GetLocation.Y)

            Return GetLocation
        End Function

        ''' <summary>
        ''' Moves the label and the cross to the given point and keeps the label text.
        ''' </summary>
        Public Sub SetTextLocation(ByVal PointIn As Point)
            cogLable.SetXYText(PointIn.X, PointIn.Y, cogLable.Text)
            Me.cross.X = PointIn.X
            Me.cross.Y = PointIn.Y
        End Sub

        Public Sub SetMeColor(ByVal ColorIn As CogColorConstants)
            Me.Color = ColorIn
            Me.cross.Color = ColorIn
            Me.cogLable.Color = ColorIn
        End Sub

        ''' <summary>
        ''' SetEnable(False) shrinks the mark to a cyan dot of radius 1 with no label.
        ''' SetEnable(True) restores the red full-size look and shows the label again only if the
        ''' circle itself is visible.
        ''' </summary>
        Public Sub SetEnable(ByVal TrueOrFalse As Boolean)
            If TrueOrFalse = False Then
                Me.LineWidthInScreenPixels = 1
                Me.Color = Cognex.VisionPro.CogColorConstants.Cyan
                Me.cross.LineWidthInScreenPixels = 2
                Me.cross.Color = Cognex.VisionPro.CogColorConstants.Cyan
                Me.cogLable.Visible = False
                Me.Radius = 1
                IsCandBeSelect = True
            Else
                Me.LineWidthInScreenPixels = CircleWith
                Me.Color = Cognex.VisionPro.CogColorConstants.Red
                Me.Radius = CircleRadius
                Me.cross.Color = Cognex.VisionPro.CogColorConstants.Red
                Me.cross.LineWidthInScreenPixels = 2
                If Me.Visible = True Then
                    Me.cogLable.Visible = True
                End If
                IsCandBeSelect = False
            End If
        End Sub

        ''' <summary>
        ''' Both constructors hook Changed to OnChanged, which keeps the label and cross in step
        ''' with the circle. The dragging handlers have empty bodies.
        ''' </summary>
        Public Sub New(ByVal CurrentNumberIN As Integer, ByVal TypeStrig As String, ByVal DisplayInPut As CogRecordDisplay)
            MyBase.New()
            Me.CurrentNumber = CurrentNumberIN
            Me.GroupName = TypeStrig & Me.CurrentNumber
            Me.cross.SizeInScreenPixels = 4
            Me.DisplayIn = DisplayInPut
            AddHandler Me.Changed, AddressOf OnChanged
            AddHandler Me.Dragging, AddressOf OnDragging
            AddHandler Me.DraggingStopped, AddressOf OnDraggingStopped
        End Sub
        Public Sub New(ByVal CurrentNumberIN As Integer, ByVal TypeStrig As String, ByVal DisplayInPut As CogRecordDisplay, ByVal LableFontSize_in As Int32)
            MyBase.New()
            LableFontSize_inside = LableFontSize_in

            Me.CurrentNumber = CurrentNumberIN
            Me.GroupName = TypeStrig & Me.CurrentNumber
            Me.cross.SizeInScreenPixels = 4
            Me.DisplayIn = DisplayInPut
            AddHandler Me.Changed, AddressOf OnChanged
            AddHandler Me.Dragging, AddressOf OnDragging
            AddHandler Me.DraggingStopped, AddressOf OnDraggingStopped
        End Sub

        ''' <summary>
        ''' Places the mark at LocationXY, colours it red and makes it interactive. For each of the
        ''' three graphics, an existing entry under the same key is removed before the new one is
        ''' added, so calling this again replaces the graphics instead of duplicating them.
        ''' </summary>
        Public Sub SetInition(ByVal LocationXY As Coord_T_Coord.Coord_XY)
            Me.SetMeColor(NoSelectColor)
            Me.CenterX = LocationXY.X
            Me.CenterY = LocationXY.Y
            Me.Radius = CircleRadius
            Me.LineWidthInScreenPixels = CircleWith
            Me.SelectedLineWidthInScreenPixels = 5
            Me.Interactive = True
            Me.GraphicDOFEnable = &H80000000

            Dim index As Integer = Me.DisplayIn.InteractiveGraphics.FindItem("圆" & Me.GroupName, CogDisplayZOrderConstants.Back)
            If (index = -1) Then
                Me.DisplayIn.InteractiveGraphics.Add(Me, "圆" & Me.GroupName, True)
            Else
                Me.DisplayIn.InteractiveGraphics.Remove("圆" & Me.GroupName)
                Me.DisplayIn.InteractiveGraphics.Add(Me, "圆" & Me.GroupName, True)

            End If

            ' The cross and the label are defined in image space ".", the same space as the circle
            ' centre, so they stay with the circle when the view is zoomed or panned.
            Me.cross.SelectedSpaceName = "."    '"图像空间"
            Me.cross.SizeInScreenPixels = 20
            Me.cross.LineWidthInScreenPixels = 2

            Dim indexCross As Integer = Me.DisplayIn.InteractiveGraphics.FindItem("十字架" & Me.GroupName, CogDisplayZOrderConstants.Back)
            If (indexCross = -1) Then
                Me.DisplayIn.InteractiveGraphics.Add(cross, "十字架" & Me.GroupName, True)
            Else
                Me.DisplayIn.InteractiveGraphics.Remove("十字架" & Me.GroupName)
                Me.DisplayIn.InteractiveGraphics.Add(cross, "十字架" & Me.GroupName, True)
            End If


            ' The label shows CurrentNumber, converted to text implicitly.
            Me.cogLable.Text = Me.CurrentNumber
            Me.cogLable.Font = New System.Drawing.Font("宋体", LableFontSize_inside, System.Drawing.FontStyle.Bold)
            Me.cogLable.SelectedSpaceName = "." '"图像空间"
            ' The label's top-left corner and the cross are placed at the centre, rounded to whole
            ' image units by Point.
            Me.SetTextLocation(New Point(LocationXY.X, LocationXY.Y))
            Me.cogLable.Alignment = Cognex.VisionPro.CogGraphicLabelAlignmentConstants.TopLeft
            Dim indexLabel As Integer = Me.DisplayIn.InteractiveGraphics.FindItem("文字" & Me.GroupName, CogDisplayZOrderConstants.Back)
            If (indexLabel = -1) Then
                Me.DisplayIn.InteractiveGraphics.Add(Me.cogLable, "文字" & Me.GroupName, True)
            Else
                Me.DisplayIn.InteractiveGraphics.Remove("文字" & Me.GroupName)
                Me.DisplayIn.InteractiveGraphics.Add(Me.cogLable, "文字" & Me.GroupName, True)
            End If

        End Sub


        ''' <summary>
        ''' Compares StateFlags for exact equality. A branch runs only when exactly that flag value
        ''' arrives, not when the same flags come together with others. Any exception thrown here is
        ''' swallowed.
        ''' </summary>
        Public Sub OnChanged(ByVal sender As Object, ByVal e As CogChangedEventArgs)
            Try

                If e.StateFlags = 2 Then
                    Me.cogLable.Visible = sender.Visible
                End If
                ' Undoes a selection while IsCandBeSelect is False. The next selection is then
                ' allowed.
                If e.StateFlags = 128 Then
                    If sender.Selected = True Then
                        If IsCandBeSelect = False Then
                            sender.Selected = False
                            IsCandBeSelect = True
                        End If
                    End If

                End If

                ' When this exact flag combination arrives, the label and cross move to the
                ' current centre, and the tip text shows the centre rounded to whole units.
                If e.StateFlags = 262144 + 524288 + 8589934592& + 17179869184& + 34359738368& + 68719476736& + 137438953472& Then
                    Dim tempThis As HC_CogCircle = sender
                    tempThis.SetTextLocation(New Point(tempThis.CenterX, tempThis.CenterY))
                    sender.TipText = "中心坐标:(" & tempThis.CenterX.ToString("0") & " ," & tempThis.CenterY.ToString("0") & ")"
                End If
            Catch ex As Exception
            End Try
        End Sub
        Private Sub OnDragging(ByVal sender As Object, ByVal e As CogDraggingEventArgs)
        End Sub
        Private Sub OnDraggingStopped(ByVal sender As Object, ByVal e As CogDraggingEventArgs)
        End Sub
        ''' <summary>
        ''' Shows or hides the circle, label and cross together. Hidden marks are the free slots
        ''' that AddNewPointMark reuses.
        ''' </summary>
        Public Sub Visable_HC(ByVal TrueOrFalse As Boolean)
            Me.Visible = TrueOrFalse
            Me.cogLable.Visible = TrueOrFalse
            Me.cross.Visible = TrueOrFalse
        End Sub
    End Class
    '画矩形框，并且按住Ctrl有特殊用处，方便选择一定范围内的点
    Public Class Draw_RecPic
        ''' <summary>
        ''' True only between a Ctrl+left press and the next release.
        ''' </summary>
        Private isDrag As Boolean = False
        Private WithEvents Panel_Temp As CogRecordDisplay

        Private theRectangle As Rectangle = New Rectangle(New Point(0, 0), New Size(0, 0))
        ''' <summary>
        ''' True when the current drag is heading right or is straight vertical, False when it heads
        ''' left. It is set only in MouseMove, so a press without movement keeps the previous value.
        ''' </summary>
        Public IsSelect_Right_AddOne As Boolean = False

        ''' <summary>
        ''' Rectangle corners in panel client coordinates, read by PinTuZhenLei on mouse-up.
        ''' </summary>
        Public theRectanglePointInContrl_Start As Point = Nothing
        Public theRectanglePointInContrl_End As Point = Nothing
        Private startPoint As Point
        Private endPoint As Point

        Public Delegate Sub InRectangle(ByVal sender As Object)
        Public Event InRectangle_ed As InRectangle

        Public TempBackColor As Color = Color.Black

        Public Sub New()

        End Sub
        Public Sub New(ByVal DrawColor As Color)
            TempBackColor = DrawColor
        End Sub

        Public Sub SetPanel(ByVal Panel_IN As Cognex.VisionPro.CogRecordDisplay)
            Panel_Temp = Panel_IN
        End Sub

        Private Sub Panel_TempMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Temp.MouseDown

            ' With Ctrl held, the start corner is recorded in client coordinates, plus a screen
            ' copy for the reversible frame, which draws in screen coordinates. Only a left press
            ' starts the visible drag.
            If My.Computer.Keyboard.CtrlKeyDown = True Then
                If e.Button = MouseButtons.Left Then
                    isDrag = True
                    theRectangle = New Rectangle(0, 0, 0, 0)

                End If
                Dim cc As Control = sender
                theRectanglePointInContrl_Start = New Point(e.X, e.Y)
                ' The end starts on the start, so a press released without a drag boxes nothing.
                theRectanglePointInContrl_End = theRectanglePointInContrl_Start
                startPoint = cc.PointToScreen(theRectanglePointInContrl_Start)

            End If

        End Sub

        Private Sub Panel_TempMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Temp.MouseMove
            If isDrag Then
                ' The reversible frame is drawn by inverting pixels, so drawing the same rectangle
                ' again erases it. The old frame is therefore redrawn before the new one is drawn.
                ' Example: start (300,200) on screen and mouse at (250,260) give width -50, height
                ' 60 and IsSelect_Right_AddOne False.
                ControlPaint.DrawReversibleFrame(theRectangle, TempBackColor, FrameStyle.Thick)
                theRectanglePointInContrl_End = New Point(e.X, e.Y)
                endPoint = CType(sender, Control).PointToScreen(theRectanglePointInContrl_End)
                Dim width As Integer = endPoint.X - startPoint.X
                Dim height As Integer = endPoint.Y - startPoint.Y
                If startPoint.X > endPoint.X Then
                    IsSelect_Right_AddOne = False
                Else
                    IsSelect_Right_AddOne = True
                End If
                theRectangle = New Rectangle(startPoint.X, startPoint.Y, width, height)
                Panel_Temp.Refresh()
                ControlPaint.DrawReversibleFrame(theRectangle, TempBackColor, FrameStyle.Thick)
            End If
        End Sub

        Private Sub Panel_TempMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel_Temp.MouseUp
            ' Any release ends the drag, erases the frame and resets the rectangle. The
            ' control-space corners are kept for CogDisplayPic_MouseUp.
            isDrag = False
            ControlPaint.DrawReversibleFrame(theRectangle, Panel_Temp.BackColor, FrameStyle.Dashed)
            theRectangle = New Rectangle(0, 0, 0, 0)
            Panel_Temp.Refresh()
        End Sub

    End Class
    ''' <summary>
    ''' Draws a cyan crosshair that follows the mouse over the image.
    ''' </summary>
    Public Class DisplayLiveCross
        Private cross_Live As New CogPointMarker
        Private x_Live As Double
        Private y_Live As Double
        Private Iscross_Live_New As Boolean
        Private Iscross_Live_Add As Boolean

        Private CogDisplayInside As Cognex.VisionPro.CogRecordDisplay
        Public Sub New(ByVal CogDisplay As Cognex.VisionPro.CogRecordDisplay)
            CogDisplayInside = CogDisplay
            AddHandler CogDisplay.MouseMove, AddressOf CogDisplay2_MouseMove
        End Sub

        ''' <summary>
        ''' Removes the previous cross by its key and adds it again at the image position under the
        ''' mouse. The 3000-pixel size lets its arms span the display. Nothing is drawn while the
        ''' display has no image.
        ''' </summary>
        Private Sub CogDisplay2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            Dim key As String = "cross_Live"
            CogFunction.CogRecordDisplay_DeleteText(CogDisplayInside, key)
            If Not CogDisplayInside.Image Is Nothing Then

                cross_Live.SizeInScreenPixels = 3000
                Dim t As CogTransform2DLinear = CogDisplayInside.GetTransform(".", "*")
                t.MapPoint(e.X, e.Y, x_Live, y_Live)
                cross_Live.X = x_Live
                cross_Live.Y = y_Live
                CogDisplayInside.StaticGraphics.Add(cross_Live, key)
                cross_Live.Color = Cognex.VisionPro.CogColorConstants.Cyan
            End If
        End Sub


    End Class
    '显示中心点的类应用 DisplayCross   '显示临时(跟随鼠标显示，位置临时需要)的中心点，当多次添加一条线的时候，需要把上一条线固定显示，不能再跟随鼠标了.
    Public Class DisplayCrossAdd_WithSelect
        ''' <summary>
        ''' Cross that follows the mouse. It is green while a pinned cross is armed and cyan
        ''' otherwise.
        ''' </summary>
        Private cross As New CogPointMarker
        Private x As Double
        Private y As Double

        ''' <summary>
        ''' Pinned cross, placed at the next press after the add button has been clicked.
        ''' </summary>
        Private cross_Live As New CogPointMarker
        Private x_Live As Double
        Private y_Live As Double

        Private Iscross_Live_New As Boolean
        Private Iscross_Live_Add As Boolean

        Private CogDisplayInside As Cognex.VisionPro.CogRecordDisplay

        Private IsMouseDown_ed As Boolean = False
        Public Sub New(ByVal Bt_DrawCross As System.Windows.Forms.Button, ByVal Bt_DrawClear As System.Windows.Forms.Button, ByVal CogDisplay As Cognex.VisionPro.CogRecordDisplay)

            CogDisplayInside = CogDisplay

            AddHandler Bt_DrawCross.Click, AddressOf btLineAdd_Click
            AddHandler Bt_DrawClear.Click, AddressOf btLineClear_Click
            AddHandler CogDisplay.MouseMove, AddressOf CogDisplay2_MouseMove
            AddHandler CogDisplay.MouseDown, AddressOf CogDisplay2_MouseDown
            AddHandler CogDisplay.MouseUp, AddressOf CogDisplay2_MouseUp


        End Sub
        ''' <summary>
        ''' Arms placement with new marker objects, so a cross pinned earlier stays in the display
        ''' as its own graphic.
        ''' </summary>
        Private Sub btLineAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            cross = New CogPointMarker
            cross_Live = New CogPointMarker
            Iscross_Live_New = True
            CogDisplayInside.Focus()
        End Sub

        ''' <summary>
        ''' Empties both graphic collections, which removes the pinned crosses and every other
        ''' graphic on the display.
        ''' </summary>
        Private Sub btLineClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            CogDisplayInside.StaticGraphics.Clear()
            CogDisplayInside.InteractiveGraphics.Clear()
        End Sub
        Private Sub CogDisplay2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            ' All static graphics are cleared on every move, not only the cross, so other static
            ' graphics on this display do not survive the mouse moving over it.
            CogDisplayInside.StaticGraphics.Clear()
            If Not CogDisplayInside.Image Is Nothing Then

                cross.SizeInScreenPixels = 3000
                Dim t As CogTransform2DLinear = CogDisplayInside.GetTransform(".", "*")
                t.MapPoint(e.X, e.Y, x, y)
                cross.X = x
                cross.Y = y
                CogDisplayInside.StaticGraphics.Add(cross, "cross")
                setMouseType()
                If Iscross_Live_New = True Then
                    cross.Color = Cognex.VisionPro.CogColorConstants.Green
                Else
                    cross.Color = Cognex.VisionPro.CogColorConstants.Cyan
                End If
            End If
        End Sub

        ''' <summary>
        ''' Pointer mode while the mouse button is held, pan mode otherwise.
        ''' </summary>
        Private Sub setMouseType()
            If Me.IsMouseDown_ed = True Then
                CogDisplayInside.MouseMode = Cognex.VisionPro.Display.CogDisplayMouseModeConstants.Pointer
            Else
                CogDisplayInside.MouseMode = Cognex.VisionPro.Display.CogDisplayMouseModeConstants.Pan
            End If
        End Sub

        Public Sub SetMouseDown(ByVal TrueOrFalse As Boolean)
            Me.IsMouseDown_ed = TrueOrFalse
            setMouseType()
        End Sub

        Private Sub CogDisplay2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            If Not CogDisplayInside.Image Is Nothing Then

                cross.SizeInScreenPixels = 3000
                ' When placement is armed, pins a 600-pixel cross at the press point and disarms.
                ' Each click on the add button therefore pins at most one cross.
                If Iscross_Live_New Then
                    cross_Live.SizeInScreenPixels = 600
                    Dim tt As CogTransform2DLinear = CogDisplayInside.GetTransform(".", "*")
                    tt.MapPoint(e.X, e.Y, x, y)
                    cross_Live.X = x
                    cross_Live.Y = y
                    CogDisplayInside.InteractiveGraphics.Add(cross_Live, "cross", True)
                    Iscross_Live_New = False
                End If
            End If
            SetMouseDown(True)
        End Sub
        Private Sub CogDisplay2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

            If Not CogDisplayInside.Image Is Nothing Then
            End If
            ' Releasing the button always returns the display to pan mode.
            SetMouseDown(False)
        End Sub

    End Class
End Module
