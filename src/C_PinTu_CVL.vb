' Lets a user place, select, copy in steps and delete numbered marker points on a Cognex record
' display through its right-click menu. PinTuZhenLei_CVL edits one pool of pre-built
' HC_CogCircle_CVL circles at a time, either the list passed in or the 13 base-point circles it
' builds. Circles are never created or dropped after construction: adding shows the first hidden
' circle at the clicked spot, and deleting hides it. Selection is held as a circle's color (blue
' selected, red not) rather than its Selected flag. Draw_RecPic_CVL tracks a Ctrl-drag box, and
' PinTuZhenLei_CVL reads that box's control-space corners on mouse up to select or deselect the
' circles inside it.
Imports Cognex.VisionPro
Imports Cognex.VisionPro.PMAlign.Controls
Imports Cognex.VisionPro.Display
Imports Cognex.VisionPro.ImageProcessing

''' <summary>
''' The module-level fields below are shared by every class in this module, and HC_CogCircle_CVL
''' reads them directly.
''' </summary>
Public Module C_PinTu_CVL
    '专业拼图显示类
    Dim SelectColor As CogColorConstants = CogColorConstants.Blue
    Dim NoSelectColor As CogColorConstants = CogColorConstants.Red
    ''' <summary>
    ''' Outline width in screen pixels and radius for an active circle; SetInition and
    ''' SetEnable(True) apply them, while a disabled circle shrinks to radius 1.
    ''' </summary>
    Dim CircleWith As Integer = 4
    Dim CircleRadius As Integer = 10

    ''' <summary>
    ''' Counting and step copying skip index 0 of the pool, so slot numbers start at 1; the select
    ''' and delete commands walk the whole list.
    ''' </summary>
    Public Class PinTuZhenLei_CVL '针对于排图
        ''' <summary>
        ''' Shares the display with this class; CogDisplayPic_MouseUp reads its corner fields and
        ''' drag direction.
        ''' </summary>
        Public Draw_RecPic_Object As New Draw_RecPic_CVL(Color.Green)
        Dim CogRecordDisplay_Inside As CogRecordDisplay
        ''' <summary>
        ''' Current pool under edit. Each element is cast to HC_CogCircle_CVL, so the list must hold
        ''' nothing else. SetNewPramInition assigns the caller's list object itself, so changes to
        ''' its circles are seen by the caller.
        ''' </summary>
        Public AllPointMarkPoint As New ArrayList
        Dim FormProduceAddHelper_Dir_Object_CVL As New FormProduceAddHelper_Dir_CVL
        ''' <summary>
        ''' Image-space position of the last right-button press; both add commands use it, so it has
        ''' meaning only after a right click on the display.
        ''' </summary>
        Dim MouseDownPoint As New Coord_T_Coord.Coord_XY
        Dim PointTypeNameInside As String

        '右键菜单
        Private WithEvents Item_AddPoint As New ToolStripMenuItem
        Private WithEvents Item_AddPoint_Dir As New ToolStripMenuItem
        Private WithEvents Item_SelectAll As New ToolStripMenuItem
        Private WithEvents Item_SelectInvent As New ToolStripMenuItem
        Private WithEvents Item_SelectNothing As New ToolStripMenuItem
        Private WithEvents Item_Delete As New ToolStripMenuItem
        Private WithEvents Item_DeleteAllNowContrl As New ToolStripMenuItem
        Private WithEvents Item_DeleteAll1PasteAndMark As New ToolStripMenuItem
        Private WithEvents Item_Note1 As New ToolStripMenuItem
        Dim toolStripSeparator1 As New ToolStripSeparator
        Dim toolStripSeparator2 As New ToolStripSeparator
        Dim toolStripSeparator3 As New ToolStripSeparator
        ''' <summary>
        ''' Set when the base point is shown and cleared when this class hides it;
        ''' GetBasePoint_LocationNoTransform trusts this flag rather than checking visibility.
        ''' </summary>
        Public IsBasePoint_Created As Boolean = False
        '基准点用的数组
        Public AllPointCvl_BasePoint As New ArrayList
        ''' <summary>
        ''' True while the base-point pool is being edited. It changes the add-menu caption, allows
        ''' only slot 1, and makes adds and deletes update IsBasePoint_Created.
        ''' </summary>
        Public Is_NowIsControlBasePoint As Boolean = False

        ''' <summary>
        ''' Hides the base point and marks it absent; the circle stays in the pool and can be shown
        ''' again later.
        ''' </summary>
        Public Sub DeleteBasePoint()
            Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointCvl_BasePoint(1) '这里直接取第二个点用于基准点
            theHC_CogCircle_CVL.Visable_HC(False)
            IsBasePoint_Created = False
        End Sub

        ''' <summary>
        ''' Places the base point at an image-space location without using the menu, labels it with
        ''' BasePointName and shows it. Slot 1 is the only slot the menu lets the user fill in
        ''' base-point mode.
        ''' </summary>
        Public Sub SetNewBasePoint_LocationNoTransform(ByVal LocationXY As Coord_T_Coord.Coord_XY, ByVal BasePointName As String)
            Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointCvl_BasePoint(1) '这里直接取第二个点用于基准点
            ' The label text is the BasePointName passed in.
            theHC_CogCircle_CVL.SetInition(LocationXY, True, BasePointName)
            theHC_CogCircle_CVL.Visable_HC(True)
            IsBasePoint_Created = True
        End Sub


        ''' <summary>
        ''' Returns the base point's center, converted to whole pixels, through PointFromForm. On
        ''' failure IsRunEorr is True and EorrStr receives a message; on success EorrStr is left as
        ''' it was passed in.
        ''' </summary>
        Public Sub GetBasePoint_LocationNoTransform(ByRef PointFromForm As Point, ByRef IsRunEorr As Boolean, ByRef EorrStr As String)

            If IsBasePoint_Created Then
                Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointCvl_BasePoint(1)
                PointFromForm.X = theHC_CogCircle_CVL.CenterX
                PointFromForm.Y = theHC_CogCircle_CVL.CenterY
                IsRunEorr = False
            Else
                IsRunEorr = True
                EorrStr = "还没设置基准点"
            End If

        End Sub

        ''' <summary>
        ''' Panel_IN must already have a ContextMenuStrip, because its items are edited and
        ''' extended. A missing image only shows a warning, and setup continues.
        ''' </summary>
        Public Sub New(ByVal Panel_IN As CogRecordDisplay, ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)
            CogRecordDisplay_Inside = Panel_IN
            If Panel_IN.Image Is Nothing Then
                MessageBox.Show("拼图中无图片，无法执行操作！")
            End If

            ' SetPanel assigns the WithEvents field, which attaches the box-drawing handlers at
            ' this point.
            Draw_RecPic_Object.SetPanel(Panel_IN)

            CogDisplay_ContextMenuStripInsdie(Panel_IN)

            SetNewPramInition(AllPointMarkPoint_In, PointTypeName)

            AddHandler Panel_IN.MouseDown, AddressOf CogDisplayPic_MouseDown
            AddHandler Panel_IN.MouseUp, AddressOf CogDisplayPic_MouseUp
            ' Builds the 13 base-point circles, numbered 0 to 12 and hidden. They are built after
            ' SetNewPramInition, so the caller's pool is the first one edited. With 13 circles,
            ' AddNewPointMark would accept slots up to 13 - 3 = 10, but the menu offers only slot
            ' 1.
            For i As Int32 = 1 To 13
                Dim theHC_CogCircle_CVL As New HC_CogCircle_CVL(i - 1, "【基准点】", Panel_IN)
                theHC_CogCircle_CVL.Visible = False
                AllPointCvl_BasePoint.Add(theHC_CogCircle_CVL)
            Next
        End Sub
        '设置新的基准点数组的，只要启用基准点就行
        Public Sub SetNewPramInitionAndEnableOld_BasePoint(ByVal PointTypeName As String)

            '设置旧的没有选择中的不能选中
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                theHC_CogCircle_CVL.SetEnable(False)
            Next
            ' Disabling the old pool turns its circles into small cyan dots, and enabling the base
            ' pool restores their size and red color, so only the pool now being edited looks
            ' active.
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointCvl_BasePoint
                theHC_CogCircle_CVL.SetEnable(True)
            Next
            SetNewPramInition(AllPointCvl_BasePoint, PointTypeName)
            Is_NowIsControlBasePoint = True
        End Sub

        '设置新的基准点数组,只设置数组点
        Public Sub SetNewPramInitionAndEnableOld(ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)

            '设置旧的没有选择中的不能选中
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                theHC_CogCircle_CVL.SetEnable(False)
            Next

            ' Same switch as the base-point version, but to a pool supplied by the caller. The old
            ' pool is disabled before the new one is enabled, so passing the current pool again
            ' leaves it enabled.
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint_In
                theHC_CogCircle_CVL.SetEnable(True)
            Next
            SetNewPramInition(AllPointMarkPoint_In, PointTypeName)
            Is_NowIsControlBasePoint = False
        End Sub

        ''' <summary>
        ''' Changes no circle; it only re-points the pool and rewrites menu captions.
        ''' AddPointStringOld becomes the prefix that CogDisplayPic_MouseDown extends with the name
        ''' of the next slot.
        ''' </summary>
        Private Sub SetNewPramInition(ByVal AllPointMarkPoint_In As ArrayList, ByVal PointTypeName As String)
            '设置传进来的基准点的点
            AllPointMarkPoint = AllPointMarkPoint_In
            '传入点的类型
            PointTypeNameInside = PointTypeName

            AddPointStringOld = "添加一个" + PointTypeNameInside + "→"
            Item_AddPoint.Text = AddPointStringOld

            Item_DeleteAllNowContrl.Text = "B5、删除已添加的  " + PointTypeNameInside + "点"
        End Sub

        ''' <summary>
        ''' Finds the display's built-in menu items by their localized Chinese captions, matched
        ''' exactly; an item whose text differs is left unchanged.
        ''' </summary>
        Private Sub CogDisplay_ContextMenuStripInsdie(ByVal CogRecordDisplayIn As CogRecordDisplay)
            ''设置菜单，清除的才显示
            For Each ToolStripItemTemp As ToolStripItem In CogRecordDisplayIn.ContextMenuStrip.Items
                Select Case ToolStripItemTemp.Text
                    Case "放大(&I)", "缩小(&O)", "像素网格(&G)", "子像素网格(&S)", "显示工具提示(&T)", "缩放齿轮(&W)", "适合图像与图形(&I)",
                        "缩放 100%(&Z)", "图像自动适应(&A)", "图像自动适合图形(&I)", "保持图像区域(&M)"
                        ToolStripItemTemp.Visible = False

                    Case "指针(&P)"
                        ToolStripItemTemp.Text = "1、鼠标指针【可框选多个点】"
                    Case "平移(&A)"
                        ToolStripItemTemp.Text = "2、手动平移"
                    Case "适合图像(&F)"
                        ToolStripItemTemp.Text = "3、适合图像"
                    Case "颜色图(&C)..."
                        ToolStripItemTemp.Text = "4、颜色筛选"
                    Case "将图像保存到文件(&F)..."
                        ToolStripItemTemp.Text = "5、保存图片到文件"

                End Select
            Next

            Item_AddPoint.Font = New Font("宋体", 10.5, FontStyle.Bold)
            Item_AddPoint.BackColor = Color.Khaki


            Item_AddPoint_Dir.Text = "设置阵列方向点"
            Item_AddPoint_Dir.Font = New Font("宋体", 10.5, FontStyle.Bold)
            Item_AddPoint_Dir.BackColor = Color.Khaki
            Item_AddPoint_Dir.Enabled = False

            Item_Note1.Text = "*说明：【选中为蓝色，未选为红色】"

            Item_SelectAll.Text = "B1、全部选择"
            Item_SelectInvent.Text = "B2、反选"
            Item_SelectNothing.Text = "B3、取消选择"
            Item_Delete.Text = "B4、删除选择"

            Item_DeleteAll1PasteAndMark.Text = "B6、删除全部：显示出来的全部点"

            Dim theColor As Drawing.Color = Drawing.Color.DarkGray


            Item_Note1.BackColor = theColor
            Item_Note1.ForeColor = Color.Red

            Item_SelectAll.BackColor = theColor
            Item_SelectInvent.BackColor = theColor
            Item_SelectNothing.BackColor = theColor
            Item_Delete.BackColor = theColor
            Item_DeleteAllNowContrl.BackColor = theColor
            Item_DeleteAll1PasteAndMark.BackColor = theColor

            ' Inserting at 0, 1, 2 and so on in turn puts the 11 custom entries at the top of the
            ' menu in this order, above the renamed built-in items.
            Dim IntegerTemp As Integer = 0
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, toolStripSeparator1)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_AddPoint)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, toolStripSeparator2)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_Note1)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_SelectAll)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_SelectInvent)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_SelectNothing)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_Delete)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_DeleteAllNowContrl)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, Item_DeleteAll1PasteAndMark)
            IntegerTemp += 1
            CogRecordDisplayIn.ContextMenuStrip.Items.Insert(IntegerTemp, toolStripSeparator3)
            IntegerTemp += 1
        End Sub

        '获取可见点的数量
        Public Sub GetVisableCountMark(ByRef VisableTrueCount As Int32, ByRef NumberMax As Int32, ByRef WitchNumberToAdd As Int32, ByRef ColorBlueCounts As Int32)
            ' Scans slots 1 to Count-1 of the current pool. It counts visible circles, tracks the
            ' largest visible CurrentNumber, counts visible blue ones, and records the
            ' CurrentNumber of the first hidden circle as the next free slot. If no slot is
            ' hidden, WitchNumberToAdd keeps the value the caller passed in.
            Dim VisableCounts As Int32 = 0
            Dim MaxNumber As Int32 = 0
            Dim IsHaveFistNothave As Boolean = False
            Dim ColorBlueCounts_IN As Int32 = 0
            For i As Int32 = 1 To AllPointMarkPoint.Count - 1
                Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointMarkPoint(i)
                If theHC_CogCircle_CVL.Visible = True Then
                    VisableCounts += 1
                    If theHC_CogCircle_CVL.CurrentNumber > MaxNumber Then MaxNumber = theHC_CogCircle_CVL.CurrentNumber
                    If theHC_CogCircle_CVL.Color = SelectColor Then
                        ColorBlueCounts_IN += 1
                    End If
                End If

                ' Example: slots 1 and 2 visible, 3 hidden and 4 visible give VisableTrueCount 3
                ' and WitchNumberToAdd 3, so the slot of a deleted middle point is the next one
                ' filled.
                If theHC_CogCircle_CVL.Visible = False And IsHaveFistNothave = False Then
                    IsHaveFistNothave = True
                    WitchNumberToAdd = theHC_CogCircle_CVL.CurrentNumber
                End If
            Next
            NumberMax = MaxNumber
            VisableTrueCount = VisableCounts
            ColorBlueCounts = ColorBlueCounts_IN
        End Sub
        '获取下一个添加的点
        Private Function GetNextNuberToAdd() As Int32
            ' These locals start at 0, so when every slot from 1 up is visible this function
            ' returns 0.
            Dim VisableTrueCount As Int32
            Dim NumberMax As Int32
            Dim WitchNumberToAdd As Int32
            Dim ColorBlueCounts As Int32
            GetVisableCountMark(VisableTrueCount, NumberMax, WitchNumberToAdd, ColorBlueCounts)
            Return WitchNumberToAdd
        End Function

        '添加点
        Public Sub AddNewPointMark(ByVal LocationXY As Coord_T_Coord.Coord_XY)
            '获取下一个添加的点
            Dim GetNextNumber As Int32 = GetNextNuberToAdd()

            ' The last usable slot is Count - 3. For a pool of 9 circles, slots 1 to 6 can be
            ' filled and a next free slot of 7 is refused.
            If GetNextNumber > AllPointMarkPoint.Count - 3 Then
                MessageBox.Show("添加失败，因为最多不能添加超过 " + CStr(AllPointMarkPoint.Count - 3) + " 个点！")
                Exit Sub
            End If

            ' The slot number is used directly as the list index, so this relies on each circle's
            ' CurrentNumber matching its position in the pool.
            Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointMarkPoint(GetNextNumber)
            ' Only base-point adds use the type name as the label and mark the base point as
            ' present; other points are labelled inside SetInition from their CurrentNumber.
            If Is_NowIsControlBasePoint Then
                theHC_CogCircle_CVL.SetInition(LocationXY, True, PointTypeNameInside)
                IsBasePoint_Created = True
            Else
                theHC_CogCircle_CVL.SetInition(LocationXY, False, "因为不是基准点，这个字符串未使用")
            End If

            ' SetInition has already re-registered the graphics and colored them red, so a newly
            ' added point starts unselected.
            theHC_CogCircle_CVL.Visable_HC(True)


        End Sub

        '鼠标按下
        Dim AddPointStringOld As String
        ''' <summary>
        ''' Runs on every press, before any context menu can open, so the add item's caption and
        ''' enabled state match the slot that would be filled. Base-point mode offers only slot 1;
        ''' otherwise slots 1 to 6 are named S1, S2 and M1 to M4, and any later slot disables the
        ''' item.
        ''' </summary>
        Private Sub CogDisplayPic_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            '获取下一个添加的点
            Dim GetNextNumber As Int32 = GetNextNuberToAdd()

            Item_AddPoint.Enabled = True
            Dim AddPointString As String
            If Is_NowIsControlBasePoint Then

                If GetNextNumber <> 1 Then
                    Item_AddPoint.Enabled = False
                    AddPointString = "已添加基准点,可删除再添加"
                Else
                    AddPointString = "基准点"
                End If
            Else
                Select Case GetNextNumber
                    Case 1
                        AddPointString = "S1点位置"
                    Case 2
                        AddPointString = "S2点位置"
                    Case 3
                        AddPointString = "M1点位置"
                    Case 4
                        AddPointString = "M2点位置"
                    Case 5
                        AddPointString = "M3点位置"
                    Case 6
                        AddPointString = "M4点位置"

                    Case Else
                        Item_AddPoint.Enabled = False
                        AddPointString = "已足够点数,可删除再添加"
                End Select
            End If
            ' Example: with slot 3 free outside base-point mode, the caption becomes the add
            ' prefix followed by 【M1点位置】.
            Item_AddPoint.Text = AddPointStringOld + "【" + AddPointString + "】"

            If e.Button = MouseButtons.Right Then
                ' Maps the click from the display's "*" space into "." space, where circle centers
                ' are stored; a left click leaves MouseDownPoint unchanged.
                Dim TransformGet As Cognex.VisionPro.CogTransform2DLinear = CogRecordDisplay_Inside.GetTransform(".", "*")
                TransformGet.MapPoint(e.X, e.Y, MouseDownPoint.X, MouseDownPoint.Y)

            ElseIf e.Button = MouseButtons.Left Then

            End If
        End Sub

        ''' <summary>
        ''' On a release with Ctrl held, each visible circle's center is mapped back to control
        ''' coordinates and tested against the dragged box. A box drawn left to right colors the
        ''' circles inside blue, one drawn right to left colors them red, and circles outside keep
        ''' their color.
        ''' </summary>
        Private Sub CogDisplayPic_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            '（2）按住Ctrl键，拉出选择框，进行框选（判定出选择的点落在选择框里面就是选上，反之则反）X要大于0
            If My.Computer.Keyboard.CtrlKeyDown = True Then
                For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                    If theHC_CogCircle_CVL.Visible Then
                        Dim PointDraw As Point = theHC_CogCircle_CVL.GetLocationInForm
                        ' Draw_RecPic_Object's MouseUp handler runs before this one because it was
                        ' attached first, in SetPanel. It has already ended the drag, but the
                        ' control-coordinate corners are left in place for this test. The end
                        ' corner follows only a left-button Ctrl drag; each Ctrl press sets it to
                        ' the start, so a Ctrl-click without moving selects nothing.
                        Dim RtnBoo As Boolean = IsPointInRectangle(PointDraw, Draw_RecPic_Object.theRectanglePointInContrl_Start, Draw_RecPic_Object.theRectanglePointInContrl_End)
                        If RtnBoo Then
                            ' Clears any interactive selection on the circle; DoEvents then lets
                            ' pending display messages run before the color is set.
                            theHC_CogCircle_CVL.Selected = False
                            Application.DoEvents()
                            If Draw_RecPic_Object.IsSelect_Right_AddOne Then
                                theHC_CogCircle_CVL.Color = SelectColor
                            Else
                                theHC_CogCircle_CVL.Color = NoSelectColor
                            End If
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Treats each drag direction separately, so the box may start from any corner, and points
        ''' on an edge count as inside. Example: start (50,40) and end (10,90) take the second
        ''' branch, and (30,60) is inside. If the corners share an X or a Y value, no branch matches
        ''' and the result is False.
        ''' </summary>
        Public Function IsPointInRectangle(ByVal mousePoint As Point, ByVal startPoint As Point, ByVal endPoint As Point) As Boolean
            Dim RtnBoo As Boolean = False

            '从左上开始
            If endPoint.X > startPoint.X AndAlso endPoint.Y > startPoint.Y Then
                If mousePoint.X >= startPoint.X AndAlso mousePoint.X <= endPoint.X AndAlso mousePoint.Y >= startPoint.Y AndAlso mousePoint.Y <= endPoint.Y Then
                    RtnBoo = True
                End If
            ElseIf endPoint.X < startPoint.X AndAlso endPoint.Y > startPoint.Y Then
                If mousePoint.X <= startPoint.X AndAlso mousePoint.X >= endPoint.X AndAlso mousePoint.Y >= startPoint.Y AndAlso mousePoint.Y <= endPoint.Y Then
                    RtnBoo = True
                End If
            ElseIf endPoint.X < startPoint.X AndAlso endPoint.Y < startPoint.Y Then
                If mousePoint.X <= startPoint.X AndAlso mousePoint.X >= endPoint.X AndAlso mousePoint.Y <= startPoint.Y AndAlso mousePoint.Y >= endPoint.Y Then
                    RtnBoo = True
                End If
            ElseIf endPoint.X > startPoint.X AndAlso endPoint.Y < startPoint.Y Then
                If mousePoint.X >= startPoint.X AndAlso mousePoint.X <= endPoint.X AndAlso mousePoint.Y <= startPoint.Y AndAlso mousePoint.Y >= endPoint.Y Then
                    RtnBoo = True
                End If
            End If
            Return RtnBoo
        End Function

        '一些列表点
        Private Sub Item_AddPoint_Dir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_AddPoint_Dir.Click
            '功能：添加后出现一个窗口，窗口选择后，按照一定的阵列方式添加点

            Dim VisableTrueCount As Int32
            Dim NumberMax As Int32
            Dim WitchNumberToAdd As Int32
            Dim ColorBlueCounts As Int32
            GetVisableCountMark(VisableTrueCount, NumberMax, WitchNumberToAdd, ColorBlueCounts)


            ' With nothing selected, the user can either have every visible circle selected or
            ' cancel the operation.
            If ColorBlueCounts < 1 Then
                Dim RtnSelectAll As DialogResult = MessageBox.Show("你选择的阵列的点为0个，无法阵列添加！" + vbLf + vbCrLf + "选择 是  ：帮你选择全部，并阵列" + vbLf + "选择 否 ：会取消阵列", "请选择操作方式：", MessageBoxButtons.YesNo)

                If RtnSelectAll = System.Windows.Forms.DialogResult.Yes Then
                    '自动帮助用户选择全部
                    For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                        If theHC_CogCircle_CVL.Visible Then
                            theHC_CogCircle_CVL.Color = SelectColor
                        End If
                    Next
                Else
                    Exit Sub
                End If
            End If


            ' The dialog is reset to slot 1 and one copy before it is shown. Afterwards BaseNumber
            ' is used as a pool index for the start point and CopyCounts as the number of copies.
            FormProduceAddHelper_Dir_Object_CVL.BaseNumber = 1
            FormProduceAddHelper_Dir_Object_CVL.CopyCounts = 1
            FormProduceAddHelper_Dir_Object_CVL.ShowDialog(CogRecordDisplay_Inside)

            Dim RtnBoo As DialogResult = FormProduceAddHelper_Dir_Object_CVL.RetResult

            Dim BaseNumber As Int32 = FormProduceAddHelper_Dir_Object_CVL.BaseNumber
            Dim CopyCounts As Int32 = FormProduceAddHelper_Dir_Object_CVL.CopyCounts


            ' Only a No result cancels; any other dialog result goes ahead.
            If RtnBoo = System.Windows.Forms.DialogResult.No Then
                MessageBox.Show("已经放弃操作！")
                Exit Sub
            End If


            Dim Point_Start As New Coord_T_Coord.Coord_XY
            Dim theHC_CogCircle_CVLget As HC_CogCircle_CVL = AllPointMarkPoint(BaseNumber)
            Point_Start.X = theHC_CogCircle_CVLget.CenterX
            Point_Start.Y = theHC_CogCircle_CVLget.CenterY

            ' The copy direction runs from the base circle's center to the last right-click
            ' position, divided into CopyCounts equal steps.
            Dim Point_End As New Coord_T_Coord.Coord_XY(MouseDownPoint.X, MouseDownPoint.Y)

            ' Example: base center (100,50), right click at (130,80) and CopyCounts 3 give steps
            ' of 10 and 10, so each selected circle is copied at offsets (10,10), (20,20) and
            ' (30,30). Each difference is rounded to three decimals first, and with CopyCounts
            ' below 1 the loop does not run.
            Dim PlusX As Double = CDbl((Point_End.X - Point_Start.X).ToString("0.000")) / CopyCounts
            Dim PlusY As Double = CDbl((Point_End.Y - Point_Start.Y).ToString("0.000")) / CopyCounts
            For i As Int32 = 1 To CopyCounts
                For j2 As Int32 = 1 To AllPointMarkPoint.Count - 1 '检索所有显示并且选中的点，然后阵列添加枚举数组
                    Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = AllPointMarkPoint(j2)
                    ' New copies come out red from SetInition, so only the circles selected
                    ' beforehand pass this test and copies made in this pass are not copied again.
                    If theHC_CogCircle_CVL.Visible And theHC_CogCircle_CVL.Color = SelectColor Then
                        Dim Coord_XY_AddIncrease As New Coord_T_Coord.Coord_XY
                        Coord_XY_AddIncrease.X = theHC_CogCircle_CVL.CenterX + PlusX * i
                        Coord_XY_AddIncrease.Y = theHC_CogCircle_CVL.CenterY + PlusY * i


                        Dim VisableTrueCount_2 As Int32
                        Dim NumberMax_2 As Int32
                        Dim WitchNumberToAdd_2 As Int32
                        Dim ColorBlueCounts_2 As Int32
                        ' The free-slot check repeats before every copy, so a long run stops at
                        ' the first copy that would pass Count - 3 and keeps the copies already
                        ' placed.
                        GetVisableCountMark(VisableTrueCount_2, NumberMax_2, WitchNumberToAdd_2, ColorBlueCounts_2)

                        If WitchNumberToAdd_2 <= AllPointMarkPoint.Count - 3 Then
                            AddNewPointMark(Coord_XY_AddIncrease)
                        Else
                            MessageBox.Show("添加失败，因为最多不能添加超过 " + CStr(AllPointMarkPoint.Count - 3) + " 个点！")
                            Exit Sub
                        End If

                    End If
                Next
            Next

            ' Leaves every visible circle unselected, including the originals. When the slot limit
            ' ends the copying early, this step is skipped and the originals stay blue.
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                If theHC_CogCircle_CVL.Visible Then
                    theHC_CogCircle_CVL.Color = NoSelectColor
                End If
            Next

        End Sub

        ''' <summary>
        ''' Places the point at the position saved by the last right-button press.
        ''' </summary>
        Private Sub AddPointItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_AddPoint.Click
            AddNewPointMark(MouseDownPoint)
        End Sub

        ''' <summary>
        ''' The select commands touch only visible circles; a hidden circle keeps its color until
        ''' SetInition resets it on reuse.
        ''' </summary>
        Private Sub Item_SelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_SelectAll.Click
            '全部选择
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                If theHC_CogCircle_CVL.Visible Then
                    theHC_CogCircle_CVL.Color = SelectColor
                End If
            Next
        End Sub
        ''' <summary>
        ''' Anything not in NoSelectColor counts as selected here, so a visible cyan circle from a
        ''' disabled pool also turns red.
        ''' </summary>
        Private Sub Item_SelectInvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_SelectInvent.Click
            '反选
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                If theHC_CogCircle_CVL.Visible Then
                    If theHC_CogCircle_CVL.Color = NoSelectColor Then
                        theHC_CogCircle_CVL.Color = SelectColor
                    Else
                        theHC_CogCircle_CVL.Color = NoSelectColor
                    End If
                End If
            Next
        End Sub
        Private Sub Item_SelectNothing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_SelectNothing.Click
            '选择全不选
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                If theHC_CogCircle_CVL.Visible Then
                    theHC_CogCircle_CVL.Color = NoSelectColor
                End If
            Next
        End Sub
        ''' <summary>
        ''' Deleting only hides the circle, which frees its slot for the next add. In base-point
        ''' mode, deleting any point marks the base point absent.
        ''' </summary>
        Private Sub Item_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_Delete.Click
            '删除选择
            For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                If theHC_CogCircle_CVL.Visible Then
                    If theHC_CogCircle_CVL.Color = SelectColor Then
                        theHC_CogCircle_CVL.Visable_HC(False)

                        If Is_NowIsControlBasePoint Then
                            IsBasePoint_Created = False
                        Else

                        End If
                    End If
                End If

            Next
        End Sub

        ''' <summary>
        ''' After a Yes confirmation, hides every visible point of the current pool and resets each
        ''' one to red first.
        ''' </summary>
        Private Sub Item_DeleteAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_DeleteAllNowContrl.Click
            '删除当前类型

            Dim RtnBoo As System.Windows.Forms.DialogResult = MessageBox.Show("你确定要删除全部吗？", "", MessageBoxButtons.YesNo)

            If RtnBoo = System.Windows.Forms.DialogResult.Yes Then

                For Each theHC_CogCircle_CVL As HC_CogCircle_CVL In AllPointMarkPoint
                    If theHC_CogCircle_CVL.Visible Then
                        theHC_CogCircle_CVL.Color = NoSelectColor
                        theHC_CogCircle_CVL.Visable_HC(False)
                        If Is_NowIsControlBasePoint Then
                            IsBasePoint_Created = False
                        Else

                        End If

                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This class hides nothing for this menu item; it only passes the click on to whoever
        ''' handles the event.
        ''' </summary>
        Public Event DeleteAll1PasteAndMark_Click(ByVal sender As Object, ByVal e As EventArgs)
        Private Sub Item_DeleteAll1PasteAndMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Item_DeleteAll1PasteAndMark.Click
            '删除当前显示的点
            RaiseEvent DeleteAll1PasteAndMark_Click(sender, e)
        End Sub

    End Class

    '可添加显示消除选中的图形
    Public Class HC_CogCircle_CVL
        Inherits CogCircle
        ''' <summary>
        ''' Slot number fixed at construction. It chooses the S1, S2 and M1 to M4 labels and, in the
        ''' base pool, equals the circle's list index.
        ''' </summary>
        Public CurrentNumber As Int32
        ''' <summary>
        ''' Name suffix shared by this circle's three graphics in InteractiveGraphics. It must be
        ''' unique per display; otherwise SetInition on one circle removes another circle's
        ''' graphics.
        ''' </summary>
        Public GroupName As String
        ''' <summary>
        ''' The label and cross are drawn with the circle and kept in step with it by
        ''' SetTextLocation, SetMeColor and Visable_HC.
        ''' </summary>
        Public cogLable As New CogGraphicLabel
        Public cross As New CogPointMarker
        Public DisplayIn As CogRecordDisplay
        ''' <summary>
        ''' While False, OnChanged cancels the next interactive selection and then sets the flag to
        ''' True. SetEnable(True) sets it to False and SetEnable(False) sets it to True.
        ''' </summary>
        Dim IsCandBeSelect As Boolean = True
        ''' <summary>
        ''' Maps the center from "." space to the display's "*" space, the reverse of the mapping
        ''' used for mouse clicks, so the result can be compared with mouse-event coordinates; it
        ''' comes back as whole pixels.
        ''' </summary>
        Public Function GetLocationInForm() As Point
            Dim PointGet As New Point

            Dim Transform_Form2_Screen_Temp As CogTransform2DLinear = DisplayIn.GetTransform("*", ".")
            Transform_Form2_Screen_Temp.MapPoint(Me.CenterX, Me.CenterY, PointGet.X, PointGet.Y)

            Return PointGet
        End Function
        ''' <summary>
        ''' Point holds integers, so the label and cross land on the center converted to whole
        ''' units.
        ''' </summary>
        Public Sub SetTextLocation(ByVal PointIn As Point)
            Me.cogLable.SetXYText(PointIn.X, PointIn.Y, Me.cogLable.Text)
            Me.cross.X = PointIn.X
            Me.cross.Y = PointIn.Y
        End Sub

        Public Sub SetMeColor(ByVal ColorIn As CogColorConstants)
            Me.Color = ColorIn
            Me.cross.Color = ColorIn
            Me.cogLable.Color = ColorIn
        End Sub
        ''' <summary>
        ''' False turns the circle into a 1-pixel cyan dot with its label hidden, marking a pool
        ''' that is not being edited. True restores the full-size red look and shows the label only
        ''' if the circle is visible.
        ''' </summary>
        Public Sub SetEnable(ByVal TrueOrFalse As Boolean)
            If TrueOrFalse = False Then
                Me.LineWidthInScreenPixels = 1
                Me.Color = CogColorConstants.Cyan
                Me.cross.LineWidthInScreenPixels = 2
                Me.cross.Color = CogColorConstants.Cyan

                Me.cogLable.Visible = False
                Me.Radius = 1
                IsCandBeSelect = True
            Else
                Me.LineWidthInScreenPixels = CircleWith
                Me.Color = CogColorConstants.Red
                Me.Radius = CircleRadius
                Me.cross.Color = CogColorConstants.Red
                Me.cross.LineWidthInScreenPixels = 2
                If Me.Visible = True Then Me.cogLable.Visible = True
                IsCandBeSelect = False
            End If
        End Sub

        ''' <summary>
        ''' Stores only identity and event hooks; nothing appears on the display until SetInition is
        ''' called.
        ''' </summary>
        Public Sub New(ByVal CurrentNumberIN As Int32, ByVal TypeStrig As String, ByVal DisplayInPut As CogRecordDisplay)
            CurrentNumber = CurrentNumberIN
            GroupName = TypeStrig & CurrentNumber
            Me.cross.SizeInScreenPixels = 4
            DisplayIn = DisplayInPut
            AddHandler Me.Changed, AddressOf OnChanged
            AddHandler Me.Dragging, AddressOf OnDragging
            AddHandler Me.DraggingStopped, AddressOf OnDraggingStopped
        End Sub

        ''' <summary>
        ''' Positions and styles the circle, registers circle, cross and label under names built
        ''' from GroupName, and chooses the label text. Any entry with the same name is removed
        ''' first, so calling this again on a shown circle replaces its graphics rather than
        ''' duplicating them. Example: GroupName 【基准点】1 gives the keys 圆【基准点】1, 十字架【基准点】1 and
        ''' 文字【基准点】1.
        ''' </summary>
        Public Sub SetInition(ByVal LocationXY As Coord_T_Coord.Coord_XY, ByVal IsBasePoint As Boolean, ByVal BasePointName As String)

            ' Each placement starts unselected, whatever color the circle had before.
            SetMeColor(NoSelectColor)
            Me.CenterX = LocationXY.X
            Me.CenterY = LocationXY.Y
            Me.Radius = CircleRadius
            Me.LineWidthInScreenPixels = CircleWith
            Me.SelectedLineWidthInScreenPixels = 5
            Me.Interactive = True
            ' Enabling all degrees of freedom lets the user drag and resize the circle; OnChanged
            ' then moves the label and cross along with it.
            Me.GraphicDOFEnable = CogCircleDOFConstants.All


            '将标记添加到界面上
            Dim TempIndex As Integer = DisplayIn.InteractiveGraphics.FindItem("圆" + GroupName, CogDisplayZOrderConstants.Any)
            If TempIndex = -1 Then
                DisplayIn.InteractiveGraphics.Add(Me, "圆" + GroupName, True)
            Else
                DisplayIn.InteractiveGraphics.Remove("圆" + GroupName)
                DisplayIn.InteractiveGraphics.Add(Me, "圆" + GroupName, True)
            End If


            Me.cross.SelectedSpaceName = "."
            Me.cross.SizeInScreenPixels = 20
            Me.cross.LineWidthInScreenPixels = 2
            TempIndex = DisplayIn.InteractiveGraphics.FindItem("十字架" + GroupName, CogDisplayZOrderConstants.Any)
            If TempIndex = -1 Then
                DisplayIn.InteractiveGraphics.Add(cross, "十字架" + GroupName, True)
            Else
                DisplayIn.InteractiveGraphics.Remove("十字架" + GroupName)
                DisplayIn.InteractiveGraphics.Add(cross, "十字架" + GroupName, True)
            End If


            Dim LableString As String
            If IsBasePoint Then
                LableString = BasePointName
            Else
                Select Case CurrentNumber
                    Case 1
                        LableString = "S1"
                    Case 2
                        LableString = "S2"
                    Case 3
                        LableString = "M1"
                    Case 4
                        LableString = "M2"
                    Case 5
                        LableString = "M3"
                    Case 6
                        LableString = "M4"
                    Case Else
                        LableString = "未知类型"
                End Select
            End If
            With cogLable
                .Text = LableString
                .Font = New Drawing.Font("宋体", 22.0F, FontStyle.Bold)
                .SelectedSpaceName = "."
                ' SetTextLocation reads cogLable.Text, so it has to run after the text is set
                ' above.
                SetTextLocation(New Point(LocationXY.X, LocationXY.Y))
                .Alignment = CogGraphicLabelAlignmentConstants.TopLeft
                TempIndex = DisplayIn.InteractiveGraphics.FindItem("文字" + GroupName, CogDisplayZOrderConstants.Any)
                If TempIndex = -1 Then
                    DisplayIn.InteractiveGraphics.Add(cogLable, "文字" + GroupName, True)
                Else
                    DisplayIn.InteractiveGraphics.Remove("文字" + GroupName)
                    DisplayIn.InteractiveGraphics.Add(cogLable, "文字" + GroupName, True)
                End If
            End With
        End Sub

        ''' <summary>
        ''' Keeps the label, cross and tip text in step with the circle. Each test compares
        ''' StateFlags for equality, so an event that carries one of these flags together with
        ''' others matches no branch. Any exception is caught and ignored.
        ''' </summary>
        Public Sub OnChanged(ByVal sender As Object, ByVal e As CogChangedEventArgs)
            Try

                '可见性改变
                If e.StateFlags = 2L Then
                    Me.cogLable.Visible = sender.Visible
                End If

                '选中状态改变
                If e.StateFlags = 128L Then
                    ' Cancels the first selection while IsCandBeSelect is False and flips the
                    ' flag, so the next selection is kept.
                    If sender.Selected = True Then
                        If IsCandBeSelect = False Then
                            sender.Selected = False
                            IsCandBeSelect = True
                        End If
                    End If
                End If

                '位置改变
                If e.StateFlags = 266288758784L Then

                    Dim theHC_CogCircle_CVL As HC_CogCircle_CVL = sender
                    ' The label and cross follow the dragged center, and the tip text shows the
                    ' center rounded to whole units.
                    theHC_CogCircle_CVL.SetTextLocation(New Point(theHC_CogCircle_CVL.CenterX, theHC_CogCircle_CVL.CenterY))
                    sender.TipText = "中心坐标:(" + theHC_CogCircle_CVL.CenterX.ToString("0") + " ," + theHC_CogCircle_CVL.CenterY.ToString("0") + ")"
                End If
            Catch ex As Exception

            End Try
        End Sub

        Private Sub OnDragging(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogDraggingEventArgs)

        End Sub

        Private Sub OnDraggingStopped(ByVal sender As Object, ByVal e As Cognex.VisionPro.CogDraggingEventArgs)
        End Sub

        ''' <summary>
        ''' Shows or hides the circle, cross and label together. Adding and deleting points use this
        ''' instead of removing graphics.
        ''' </summary>
        Public Sub Visable_HC(ByVal TrueOrFalse As Boolean)
            Me.Visible = TrueOrFalse
            Me.cogLable.Visible = TrueOrFalse
            Me.cross.Visible = TrueOrFalse
        End Sub

    End Class

    '摄像头拉框功能（Ctrl键按下才能拉出）
    Public Class Draw_RecPic_CVL
        ''' <summary>
        ''' True only during a drag that began with a left press while Ctrl was held.
        ''' </summary>
        Dim isDrag As Boolean = False
        ''' <summary>
        ''' Held in screen coordinates; width and height turn negative when the drag goes left or
        ''' up.
        ''' </summary>
        Dim theRectangle As Drawing.Rectangle = New Rectangle(New Point(0, 0), New Size(0, 0))
        ''' <summary>
        ''' True when, on the last mouse move of a drag, the end was at or to the right of the
        ''' start. It keeps its value between drags.
        ''' </summary>
        Public IsSelect_Right_AddOne As Boolean = False '是否是从左向右划框选择
        ''' <summary>
        ''' Control-space corners kept for hit testing; startPoint and endPoint hold the
        ''' screen-space copies used for drawing.
        ''' </summary>
        Public theRectanglePointInContrl_Start As Point = New Point
        Public theRectanglePointInContrl_End As Point = New Point
        Dim startPoint As Point
        Dim endPoint As Point
        ''' <summary>
        ''' Because the field is WithEvents, the Handles clauses below take effect only once
        ''' SetPanel assigns it.
        ''' </summary>
        WithEvents Panel_Temp As CogRecordDisplay
        Public Delegate Sub InRectangle(ByVal sender As Object)
        Public Event InRectangle_ed As InRectangle
        Public TempBackColor As Color = Color.Black
        Public Sub New()

        End Sub

        Public Sub New(ByVal DrawColor As Color)
            TempBackColor = DrawColor
        End Sub
        '想控件中传入panel，并初始化FORM的鼠标事件到Panel
        Public Sub SetPanel(ByVal Panel_IN As CogRecordDisplay)
            Panel_Temp = Panel_IN
        End Sub


        ''' <summary>
        ''' Any press with Ctrl held moves both control-space corners to the press point, but only a
        ''' left press starts drawing.
        ''' </summary>
        Private Sub Panel_TempMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseDown

            If My.Computer.Keyboard.CtrlKeyDown = True Then
                If (e.Button = MouseButtons.Left) Then
                    isDrag = True '设置为允许绘制
                    theRectangle = New Rectangle(0, 0, 0, 0) '初始化矩形框
                End If
                Dim ctl As Control = CType(sender, Control)
                theRectanglePointInContrl_Start = New Point(e.X, e.Y)
                ' The end starts on the start, so a press released without a drag boxes nothing.
                theRectanglePointInContrl_End = theRectanglePointInContrl_Start
                startPoint = ctl.PointToScreen(theRectanglePointInContrl_Start) '设置矩形框开始点

            End If
        End Sub


        ''' <summary>
        ''' Draws the rubber band as reversible frames in screen coordinates: the previous frame is
        ''' drawn again to restore what was under it, the display is refreshed, and the new frame is
        ''' drawn. Example: a start at screen point (200,100) with the mouse at (150,160) gives
        ''' width -50 and height 60 and marks the drag as right to left.
        ''' </summary>
        Private Sub Panel_TempMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseMove
            '绘制绘制矩形框
            If isDrag Then
                ControlPaint.DrawReversibleFrame(theRectangle, TempBackColor, FrameStyle.Thick) '重新绘制矩形框
                theRectanglePointInContrl_End = New Point(e.X, e.Y)
                endPoint = CType(sender, Control).PointToScreen(theRectanglePointInContrl_End) '获取矩形框的最终大小

                '做下面的判定只是为了处理当鼠标往前移动的时候，矩形框也就是往前缩小的情况
                Dim width As Int32 = endPoint.X - startPoint.X
                Dim height As Int32 = endPoint.Y - startPoint.Y

                '正常选同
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
        ''' <summary>
        ''' Runs on every release, with or without Ctrl. It stops drawing, draws over the last frame
        ''' once more, resets the frame and refreshes the display; the control-space corners are
        ''' kept for the owner's test.
        ''' </summary>
        Private Sub Panel_TempMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel_Temp.MouseUp
            '控制矩形框的停止
            isDrag = False
            ControlPaint.DrawReversibleFrame(theRectangle, Panel_Temp.BackColor, System.Windows.Forms.FrameStyle.Dashed)
            theRectangle = New Rectangle(0, 0, 0, 0) '初始化矩形框
            Panel_Temp.Refresh()
        End Sub

    End Class

    '添加点时候才能显示的鼠标标记类,不用 没用的用于本次测试,本来想加点的时候显示及消失消除的
    Public Class DisplayCrossAdd_WithSelect_CVL

        ''' <summary>
        ''' cross follows the mouse as a very large crosshair in StaticGraphics, and cross_Live is
        ''' the marker placed by a click.
        ''' </summary>
        Dim cross As New Cognex.VisionPro.CogPointMarker
        Dim x As Double
        Dim y As Double

        Dim cross_Live As New Cognex.VisionPro.CogPointMarker
        Dim x_Live As Double
        Dim y_Live As Double

        ''' <summary>
        ''' Set by the add button; the next press over an image places cross_Live and clears this
        ''' flag.
        ''' </summary>
        Dim Iscross_Live_New As Boolean


        Dim Iscross_Live_Add As Boolean

        Dim CogDisplayInside As CogRecordDisplay

        ''' <summary>
        ''' Only wires the two buttons and the display's mouse events; no graphics are added until
        ''' the mouse moves or is pressed.
        ''' </summary>
        Public Sub New(ByVal Bt_DrawCross As Button, ByVal Bt_DrawClear As Button, ByVal CogDisplay As CogRecordDisplay)
            CogDisplayInside = CogDisplay
            AddHandler Bt_DrawCross.Click, AddressOf btLineAdd_Click
            AddHandler Bt_DrawClear.Click, AddressOf btLineClear_Click

            AddHandler CogDisplay.MouseMove, AddressOf CogDisplay2_MouseMove
            AddHandler CogDisplay.MouseDown, AddressOf CogDisplay2_MouseDown
            AddHandler CogDisplay.MouseUp, AddressOf CogDisplay2_MouseUp

        End Sub

        '加点
        Private Sub btLineAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Replaces both markers with new instances, arms placement, and moves focus to the
            ' display.
            cross = New Cognex.VisionPro.CogPointMarker
            cross_Live = New Cognex.VisionPro.CogPointMarker
            Iscross_Live_New = True
            CogDisplayInside.Focus()
        End Sub

        ''' <summary>
        ''' Clears both graphics collections of the display, which also removes graphics that other
        ''' code placed there.
        ''' </summary>
        Private Sub btLineClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            '加删除的时候得清零
            CogDisplayInside.StaticGraphics.Clear()
            CogDisplayInside.InteractiveGraphics.Clear()
        End Sub

        ''' <summary>
        ''' Each move clears StaticGraphics and adds the 3000-pixel cross again at the mouse's "."
        ''' position, so it acts as a full-display crosshair. The mouse mode is pointer while a
        ''' button is held and pan otherwise, and the cross is green while placement is armed.
        ''' </summary>
        Private Sub CogDisplay2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            '刷新动态图形
            CogDisplayInside.StaticGraphics.Clear()
            If CogDisplayInside.Image Is Nothing Then Exit Sub
            cross.SizeInScreenPixels = 3000

            CogDisplayInside.GetTransform(".", "*").MapPoint(e.X, e.Y, x, y)
            cross.X = x
            cross.Y = y
            CogDisplayInside.StaticGraphics.Add(cross, "cross")


            If IsMouseDown_ed Then
                CogDisplayInside.MouseMode = CogDisplayMouseModeConstants.Pointer
            Else
                CogDisplayInside.MouseMode = CogDisplayMouseModeConstants.Pan
            End If

            '如果是加模式的不知道是空心还是实心?
            If Iscross_Live_New Then
                cross.Color = Cognex.VisionPro.CogColorConstants.Green
            Else
                cross.Color = Cognex.VisionPro.CogColorConstants.Cyan
            End If

        End Sub
        ''' <summary>
        ''' Holds the button state for the mouse-move handler; SetMouseDown updates it and the
        ''' display's mouse mode together.
        ''' </summary>
        Dim IsMouseDown_ed As Boolean = False
        Public Sub SetMouseDown(ByVal TrueOrFalse As Boolean)
            IsMouseDown_ed = TrueOrFalse
            If IsMouseDown_ed Then
                CogDisplayInside.MouseMode = CogDisplayMouseModeConstants.Pointer
            Else
                CogDisplayInside.MouseMode = CogDisplayMouseModeConstants.Pan
            End If
        End Sub

        ''' <summary>
        ''' Places cross_Live once per arming, at the press position and under the name cross. The
        ''' mouse mode switches to pointer even when the display has no image.
        ''' </summary>
        Private Sub CogDisplay2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

            If CogDisplayInside.Image IsNot Nothing Then
                cross.SizeInScreenPixels = 3000

                ''刷新动态图形
                If Iscross_Live_New Then
                    cross_Live.SizeInScreenPixels = 600
                    CogDisplayInside.GetTransform(".", "*").MapPoint(e.X, e.Y, x, y)
                    cross_Live.X = x
                    cross_Live.Y = y
                    CogDisplayInside.InteractiveGraphics.Add(cross_Live, "cross", True)
                    Iscross_Live_New = False
                End If
            End If
            SetMouseDown(True)
        End Sub

        ''' <summary>
        ''' Every release returns the display to pan mode.
        ''' </summary>
        Private Sub CogDisplay2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
            '加操作
            If CogDisplayInside.Image IsNot Nothing Then

            End If

            SetMouseDown(False)
        End Sub
    End Class
End Module
