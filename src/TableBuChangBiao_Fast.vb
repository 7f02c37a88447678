' Converts points between the OK and NG coordinate sets of a table whose rows carry 行号, 列号, X_ok,
' Y_ok, X_NG and Y_NG. The constructor caches the row and column maxima, the OK and NG ranges, and
' the base point and step of whichever set the mode names as the evenly spaced grid. It then runs
' IsDbOK to check that grid. Each conversion uses the grid to pick the cell around the input
' point, fetches the cell's four corner rows, fits a four-point Cognex N-point calibration between
' the two sets, and maps the point through it. The corner rows and both calibration objects are
' fields shared by every call, so the last cell fitted stays available for display.
Imports FXPLC.Get2DPoint
Imports FXPLC.A_04_数据库_Access_DB连接类
Imports FXPLC.A_04_数据库_DB_Base连接类
Imports Cognex.VisionPro.CalibFix
Imports Cognex.VisionPro
Imports CalneRen.Coord_T_Coord
Imports System.Math

''' <summary>
''' 快速补偿表：按等差数列的DB表，求OK点与NG点之间的相互转换。
''' </summary>
''' <remarks></remarks>
Public Class TableBuChangBiao_Fast
    ''' <summary>
    ''' Refitted by every GetNG_FromOK_InsideDebug call, with the cell's NG coordinates as the
    ''' uncalibrated side and its OK coordinates as the raw calibrated side. It is public, so
    ''' callers see the last fit.
    ''' </summary>
    Public CalibNPointToNPoint_OkToNG As New CogCalibNPointToNPoint '校正矫正数据，OK到NG点
    ''' <summary>
    ''' Refitted by every GetOK_FromNG_InsideDebug call, with OK coordinates as the uncalibrated
    ''' side and NG coordinates as the raw calibrated side.
    ''' </summary>
    Public CalibNPointToNPoint_NgToOk As New CogCalibNPointToNPoint '校正矫正数据，NG到OK点
    ''' <summary>
    ''' ShowTestForm hands this object to the test form.
    ''' </summary>
    Dim FormBuChangBiaoFastInside_Object As New FormBuChangBiaoFast


    ''' <summary>
    ''' The constructor binds this form's grid to the table. When a conversion is asked to show the
    ''' fit, the form's calibration editor and label display the last cell fitted.
    ''' </summary>
    Dim Form2_object As New Form_CalibNPToNP
    ''' <summary>
    ''' All table reads go through this wrapper, looked up by the column names 行号, 列号, X_ok, Y_ok,
    ''' X_NG and Y_NG.
    ''' </summary>
    Public PtPdbInside As PLC_Access_DB
    '记录DB_Table的：行号和列号的最大值
    Dim RowNumMax As Double
    ''' <summary>
    ''' Kept as Double and turned into Integer counts with CInt where needed. The conversions clamp
    ''' cell indices to one less than these values, so the +1 corner still lies inside the table.
    ''' </summary>
    Dim LeiNumMax As Double
    '下面4行记录OK点的窗口范围
    Dim X_MaxOK As Double
    ''' <summary>
    ''' The OK and NG ranges serve two purposes: they clamp out-of-range inputs to the first or last
    ''' cell in the conversions, and they set the sweep limits of the test methods.
    ''' </summary>
    Dim Y_MaxOK As Double
    Dim X_MinOK As Double
    Dim Y_MinOK As Double
    '下面4行记录NG点的窗口范围
    Dim X_MaxNG As Double
    Dim Y_MaxNG As Double
    Dim X_MinNG As Double
    Dim Y_MinNG As Double
    ''' <summary>
    ''' Chooses which set, OK or NG, supplies the base point, the steps, the grid checks in IsDbOK
    ''' and the clamping ranges in the conversions.
    ''' </summary>
    Dim DenChaShuLeiIs_Object As DenChaShuLeiIs '现在点是→OK点  还是→NG点的数列


    ''' <summary>
    ''' Cell (1,1) of the chosen set. Column index follows X and row index follows Y from this
    ''' origin.
    ''' </summary>
    Dim PointBast_X1Y1 As New Coord_XY '储存基准点（1，1）
    ''' <summary>
    ''' Cell (2,2) minus cell (1,1) in the chosen set. For example, X values of 100 at (1,1) and 110
    ''' at (2,2) give a step of 10.
    ''' </summary>
    Dim DenChaShuLei_X As Double '储存等差数列的X值
    Dim DenChaShuLei_Y As Double '储存等差数列的Y值
    '下面4行是储存查找到的数据
    Dim Row_LeftDown As DataRow
    ''' <summary>
    ''' Corner names in use: LeftDown is (r,c), LeftUp is (r+1,c), RightUp is (r+1,c+1) and
    ''' RightDown is (r,c+1). Calibration point indices 0 to 3 follow this order.
    ''' </summary>
    Dim Row_LeftUp As DataRow
    Dim Row_RightUp As DataRow
    Dim Row_RightDown As DataRow

    ''' <summary>
    ''' 【内涵的主函数】，作用：初始化 DB数据库、到内部变量
    ''' </summary>
    ''' <param name="TableDB_In"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TableDB_In As PLC_Access_DB, ByVal DenChaShuLeiIs_NG_Or_OK As DenChaShuLeiIs)
        ' The rest of the constructor needs the table in place, because every cached value below
        ' is read from it.
        PtPdbInside = TableDB_In

        Form2_object.HC_DataGridView1.DataSource = PtPdbInside.bs
        Form2_object.HC_DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        ' Cell (1,1) is read below, so row and column numbering is expected to start at 1.
        RowNumMax = PtPdbInside.GetMaxValue("行号")
        LeiNumMax = PtPdbInside.GetMaxValue("列号")
        X_MaxOK = PtPdbInside.GetMaxValue("X_ok")
        Y_MaxOK = PtPdbInside.GetMaxValue("Y_ok")
        X_MinOK = PtPdbInside.GetMinValue("X_ok")
        Y_MinOK = PtPdbInside.GetMinValue("Y_ok")


        X_MaxNG = PtPdbInside.GetMaxValue("X_NG")
        Y_MaxNG = PtPdbInside.GetMaxValue("Y_NG")
        X_MinNG = PtPdbInside.GetMinValue("X_NG")
        Y_MinNG = PtPdbInside.GetMinValue("Y_NG")
        ''''''''''''''''''''''''''''''''''''

        DenChaShuLeiIs_Object = DenChaShuLeiIs_NG_Or_OK
        ' Only the named set must be an evenly spaced grid. The other set may have any shape, and
        ' it is reached only through the four-point fits.
        Select Case DenChaShuLeiIs_Object
            Case DenChaShuLeiIs.Pram_OK
                PointBast_X1Y1.X = PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "X_ok")
                PointBast_X1Y1.Y = PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "Y_ok")
                DenChaShuLei_X = PtPdbInside.ReadOneCell("行号", 2, "列号", 2, "X_ok") - PointBast_X1Y1.X
                DenChaShuLei_Y = PtPdbInside.ReadOneCell("行号", 2, "列号", 2, "Y_ok") - PointBast_X1Y1.Y
            Case DenChaShuLeiIs.Pram_NG
                PointBast_X1Y1.X = PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "X_NG")
                PointBast_X1Y1.Y = PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "Y_NG")
                DenChaShuLei_X = PtPdbInside.ReadOneCell("行号", 2, "列号", 2, "X_NG") - PointBast_X1Y1.X
                DenChaShuLei_Y = PtPdbInside.ReadOneCell("行号", 2, "列号", 2, "Y_NG") - PointBast_X1Y1.Y
            ' For any other mode value, the base point and steps stay at zero after the message.
            Case Else
                MessageBox.Show("未知数列！出错！" & vbLf & GetDB_Eorr())
        End Select


        ' Both sets share one origin cell, so the OK and NG coordinates at (1,1) are expected to
        ' coincide. A mismatch only warns, and the constructor carries on.
        If PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "X_ok") <> PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "X_NG") Or
           PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "Y_ok") <> PtPdbInside.ReadOneCell("行号", 1, "列号", 1, "Y_NG") Then
            MessageBox.Show("序号是（1，1），的点X_OK=X_NG ， Y_OK=Y_NG 的条件不成立！要求（1，1），点的X_OK=X_NG ， Y_OK=Y_NG")
        End If
        ' The Boolean result is not kept. A failed check shows its message, and the object is
        ' still built.
        IsDbOK()

    End Sub
    ''' <summary>
    ''' 【主函数】自动调用 DB 连接函数 传 B——数据库。作用：初始化 DB数据库、到内部变量
    ''' </summary>
    ''' <param name="DB_PathDir"></param>
    ''' <param name="TableName"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal DB_PathDir As String, ByVal TableName As String, ByVal DenChaShuLeiIs_NG_Or_OK As DenChaShuLeiIs)
        ' Builds the table wrapper from a path and a table name with a SELECT * query, then runs
        ' the main constructor.
        Me.New(New PLC_Access_DB(DB_PathDir, "SELECT * FROM " & TableName, "TableBuChangBiao_Fast", ""), DenChaShuLeiIs_NG_Or_OK)
    End Sub
    ''' <summary>
    ''' 错误报告，获取连接的DB，sql语句信息。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDB_Eorr() As String
        ' Joins the connection text from GetConstr_HidePassWord and the SQL text with blank lines
        ' between them, for appending to error messages.
        Return vbLf & vbLf & PtPdbInside.GetConstr_HidePassWord & vbLf & vbLf & PtPdbInside.sql
    End Function
    ''' <summary>
    ''' 检查数据库是不是：完美的（2、不是完美按钮就 不显示）
    ''' </summary>
    ''' <returns>准确数据库，返回true</returns>
    ''' <remarks></remarks>
    Public Function IsDbOK() As Boolean
        ' First checks that every position produced by Get2DPoint for the row and column maxima
        ' exists in the table. Then it checks the chosen set along each row and each column. Every
        ' failure shows a message and returns False at once.
        Dim findPCS_Object As New FXPLC.Get2DPoint(CInt(RowNumMax), CInt(LeiNumMax))

        Do Until findPCS_Object.IsFinish '判断 二定位行 是否存在
            ' X of the current position is used as 行号 and Y as 列号. The walker is advanced only
            ' after the lookup.
            Dim Pcs_PointCurrent As Point = findPCS_Object.GetCurrentPcs_GetPcsBeforeAdd
            Dim IsCanFind_PCS As Boolean = PtPdbInside.IsCanFindThisRow("行号", Pcs_PointCurrent.X, "列号", Pcs_PointCurrent.Y)

            If IsCanFind_PCS = True Then
            Else
                MessageBox.Show("无法找到双定位行：字段""行号""为：" & Pcs_PointCurrent.X & "   字段""列号""为：" & Pcs_PointCurrent.Y & vbLf & GetDB_Eorr()) '提示信息
                Return False
            End If
            findPCS_Object.AddOne_GetPcsBeforeAdd() '指针+1，检查下一个

        Loop

        ' This size test runs after the existence walk. A 3×3 table passes, while a table with 2
        ' rows fails.
        If RowNumMax < 3 Or LeiNumMax < 3 Then MessageBox.Show("检测到行数是：" & RowNumMax & "  列数是：" & LeiNumMax & vbLf & " 【数据库要求是：行数 和列数 都要 要大于3】") : Return False
        '---------------------------------------------------------------
        '定义两行，一行是基准行，一行是被检测行
        Dim FirstRow_IsDSource As DataRow = PtPdbInside.Table_Inside.NewRow '1.01声明一个空白行控件变量
        Dim FirstRow_IsDToCheck As DataRow = PtPdbInside.Table_Inside.NewRow '1.01声明一个空白行控件变量
        ' Receives the number of rows matching the 行号/列号 pair. Any value other than exactly 1
        ' means a missing or duplicate cell.
        Dim Debug As Integer
        Dim X_ok_IsDSource As Double
        Dim Y_ok_IsDSource As Double
        Dim X_NG_IsDSource As Double
        Dim Y_NG_IsDSource As Double

        Dim X_ok_IsDToCheck As Double
        Dim Y_ok_IsDToCheck As Double
        Dim X_NG_IsDToCheck As Double
        Dim Y_NG_IsDToCheck As Double
        '---------------------------------------------------------------
        '开始 进行 第一 重 纵向检测
        For XX_RowNum As Integer = 1 To RowNumMax '12 到12  这个不用步进？（因为是第一重，用X）
            ' Row pass: column 1 of each row is the reference for columns 2 to LeiNumMax in that
            ' row.
            PtPdbInside.GetTheFindRow("行号", XX_RowNum, "列号", "1", Debug, FirstRow_IsDSource) '查找 单一 行 ,debug用来监控，如果=0 或大于1 代表出错
            If Debug <> 1 Then
                MessageBox.Show("AA找到双定位行：字段""行号""为：" & XX_RowNum & "   字段""列号""为：1 ,的数量为：" & Debug & "  因为这个数不等于1的出错！" & vbLf & GetDB_Eorr())
                Return False
            End If

            X_ok_IsDSource = FirstRow_IsDSource("X_ok")
            Y_ok_IsDSource = FirstRow_IsDSource("Y_ok")
            X_NG_IsDSource = FirstRow_IsDSource("X_NG")
            Y_NG_IsDSource = FirstRow_IsDSource("Y_NG")
            For EE As Integer = 2 To LeiNumMax '开始 寻找第列
                '开始 进行 第二重 横通检测
                PtPdbInside.GetTheFindRow("行号", XX_RowNum, "列号", EE, Debug, FirstRow_IsDToCheck)
                If Debug <> 1 Then
                    MessageBox.Show("BB找到双定位行：字段""行号""为：" & XX_RowNum & "   字段""列号""为：" & EE & " ,的数量为：" & Debug & "  因为这个数不等于1的出错！" & vbLf & GetDB_Eorr())
                    Return False
                End If
                '进行对比，看是不是等差数列

                X_ok_IsDToCheck = FirstRow_IsDToCheck("X_ok")
                Y_ok_IsDToCheck = FirstRow_IsDToCheck("Y_ok")
                X_NG_IsDToCheck = FirstRow_IsDToCheck("X_NG")
                Y_NG_IsDToCheck = FirstRow_IsDToCheck("Y_NG")
                ' The comparisons are exact Double equality, so the stored values must match to
                ' the last bit and no tolerance applies.
                Select Case DenChaShuLeiIs_Object
                    '================================================================================================================
                    Case DenChaShuLeiIs.Pram_OK
                        If Y_ok_IsDSource <> Y_ok_IsDToCheck Then
                            MessageBox.Show("OK为等差数列，但起始行列（" & XX_RowNum & "，1） 对比行列（" & XX_RowNum & " ，" & EE & "），的OK_Y值不相等！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                        ' Example: X at (r,1) is 100 and the step is 10, so column 4 must hold
                        ' exactly 100 + 3×10 = 130. Y must equal the Y at (r,1).
                        If X_ok_IsDSource + (EE - 1) * DenChaShuLei_X <> X_ok_IsDToCheck Then
                            MessageBox.Show("OK为等差数列，但起始行列（" & XX_RowNum & "，1） 对比行列（" & XX_RowNum & " ，" & EE & "），的OK_X值不等差 等差值：" & DenChaShuLei_X & " 的" & (EE - 1) & "倍！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                        '================================================================================================================
                    Case DenChaShuLeiIs.Pram_NG
                        If Y_NG_IsDSource <> Y_NG_IsDToCheck Then
                            MessageBox.Show("NG为等差数列，但起始行列（" & XX_RowNum & "，1） 对比行列（" & XX_RowNum & " ，" & EE & "），的NG_Y值不相等！" & vbLf & GetDB_Eorr())

                            Return False
                        End If
                        If X_NG_IsDSource + (EE - 1) * DenChaShuLei_X <> X_NG_IsDToCheck Then
                            MessageBox.Show("NG为等差数列，但起始行列（" & XX_RowNum & "，1） 对比行列（" & XX_RowNum & " ，" & EE & "），的NG_X值不等差 等差值：" & DenChaShuLei_X & " 的" & (EE - 1) & "倍！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                        '================================================================================================================
                    Case Else
                        ' This case only shows a message, and the loop continues.
                        MessageBox.Show("CC未知数列！出错！")
                End Select

            Next
        Next

        '开始进行 纵向扫描
        '开始 进行 第一 重 横向检测
        For YY_LeiNume As Integer = 1 To LeiNumMax '12 到12  这个不用步进？（因为是第一重，用X）
            ' Column pass: row 1 of each column is the reference for rows 2 to RowNumMax in that
            ' column.
            PtPdbInside.GetTheFindRow("行号", 1, "列号", YY_LeiNume, Debug, FirstRow_IsDSource) '查找 单一 行 ,debug用来监控，如果=0 或大于1 代表出错
            If Debug <> 1 Then
                MessageBox.Show("EE找到双定位行：字段""行号""为：1   字段""列号""为：" & YY_LeiNume & " ,的数量为：" & Debug & "  因为这个数不等于1的出错！" & vbLf & GetDB_Eorr())
                Return False
            End If
            X_ok_IsDSource = FirstRow_IsDSource("X_ok")
            Y_ok_IsDSource = FirstRow_IsDSource("Y_ok")
            X_NG_IsDSource = FirstRow_IsDSource("X_NG")
            Y_NG_IsDSource = FirstRow_IsDSource("Y_NG")
            For FF As Integer = 2 To RowNumMax '开始 寻找第行

                '开始 进行 第二重 横通检测
                PtPdbInside.GetTheFindRow("行号", FF, "列号", YY_LeiNume, Debug, FirstRow_IsDToCheck)
                If Debug <> 1 Then
                    MessageBox.Show("BB找到双定位行：字段""行号""为：" & FF & "   字段""列号""为：" & YY_LeiNume & " ,的数量为：" & Debug & "  因为这个数不等于1的出错！" & vbLf & GetDB_Eorr())
                    Return False
                End If
                '进行对比，看是不是等差数列

                X_ok_IsDToCheck = FirstRow_IsDToCheck("X_ok")
                Y_ok_IsDToCheck = FirstRow_IsDToCheck("Y_ok")
                X_NG_IsDToCheck = FirstRow_IsDToCheck("X_NG")
                Y_NG_IsDToCheck = FirstRow_IsDToCheck("Y_NG")
                Select Case DenChaShuLeiIs_Object
                    Case DenChaShuLeiIs.Pram_OK
                        If X_ok_IsDSource <> X_ok_IsDToCheck Then
                            MessageBox.Show("OK为等差数列，但起始行列（1，" & YY_LeiNume & "） 对比行列（" & FF & " ，" & YY_LeiNume & "），的OK_X值不相等！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                        ' Example: Y at (1,c) is 50 and the step is 5, so row 3 must hold exactly
                        ' 50 + 2×5 = 60. X must equal the X at (1,c).
                        If Y_ok_IsDSource + (FF - 1) * DenChaShuLei_Y <> Y_ok_IsDToCheck Then
                            MessageBox.Show("OK为等差数列，但起始行列（1，" & YY_LeiNume & "） 对比行列（" & FF & " ，" & YY_LeiNume & "），的OK_Y值不等差 等差值：" & DenChaShuLei_Y & " 的" & (FF - 1) & "倍！" & vbLf & GetDB_Eorr())
                            Return False
                        End If

                    Case DenChaShuLeiIs.Pram_NG
                        If X_NG_IsDSource <> X_NG_IsDToCheck Then
                            MessageBox.Show("NG为等差数列，但起始行列（1，" & YY_LeiNume & "） 对比行列（" & FF & " ，" & YY_LeiNume & "），的NG_X值不相等！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                        If Y_NG_IsDSource + (FF - 1) * DenChaShuLei_Y <> Y_NG_IsDToCheck Then
                            MessageBox.Show("NG为等差数列，但起始行列（1，" & YY_LeiNume & "） 对比行列（" & FF & " ，" & YY_LeiNume & "），的NG_Y值不等差 等差值：" & DenChaShuLei_Y & " 的" & (FF - 1) & "倍！" & vbLf & GetDB_Eorr())
                            Return False
                        End If
                    Case Else
                        MessageBox.Show("CC未知数列！出错！")
                End Select
            Next
        Next

        ' Reached only when every cell exists and both passes found no mismatch.
        Return True
    End Function

    Public Sub OutPut2D_Table()
        ' Hands the table and its integer row and column maxima to the shared export routine.
        GlobleModule.AllGet_OutPut2D_Table(PtPdbInside, CInt(RowNumMax), CInt(LeiNumMax))
    End Sub

    Public Sub TestAllPointNG2OK(ByVal X_BuChangMinValue As Double, ByVal Y_BuChangMinValue As Double, ByRef OutListBox As ListBox)
        ' The sweep runs 2 units past the NG range on each side, so the clamped edge cases are
        ' exercised too.
        Dim X_NG_Max As Double = X_MaxNG + 2
        Dim Y_NG_Max As Double = Y_MaxNG + 2
        Dim X_NG_Min As Double = X_MinNG - 2
        Dim Y_NG_Min As Double = Y_MinNG - 2

        ' Each coordinate is incremented before it is used, so the first sample sits one step
        ' above min-2.
        Dim X_Current As Double = X_NG_Min
        Dim Y_Current As Double = Y_NG_Min
        Do While True
            ' Lets the UI repaint the list box and stay responsive during the long sweep.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            X_Current += X_BuChangMinValue
            ' Example: min X 0, max X 100, step 10 gives X = 8, 18, … 98. The value 108 is at
            ' least 102, so the sweep ends there.
            If X_Current >= X_NG_Max Then MessageBox.Show("NG值 → OK值 退出时，X值是： " & X_Current & "  Y值是： " & Y_Current) : Exit Sub

            Do While True
                Y_Current += Y_BuChangMinValue
                If Y_Current < Y_NG_Max Then
                    Dim PoinNG As New Coord_XY(X_Current, Y_Current)
                    Dim PoinOK As New Coord_XY
                    Dim EorrString As String = ""
                    Dim IsEorr As Boolean
                    ' Passing True refreshes and shows the calibration form for every sample.
                    PoinOK = GetOK_FromNG_InsideDebug(PoinNG, IsEorr, EorrString, True)
                    If IsEorr Then

                        Dim a As DialogResult = MessageBox.Show("执行出错！是否终止测试？", "终止测试吗？", MessageBoxButtons.YesNo)
                        ' Answering Yes leaves only the inner Y loop, and the outer sweep
                        ' continues with the next X. Answering No falls through and lists the
                        ' (0,0) result.
                        If a = DialogResult.Yes Then Exit Do
                    End If

                    OutListBox.Items.Insert(0, "PoinNG:" & PoinNG.X & "," & PoinNG.Y & "  →PointOK:" & PoinOK.X & "," & PoinOK.Y)
                    Application.DoEvents()
                    Application.DoEvents()
                Else
                    ' Resetting Y here lets the next X column restart from the bottom of the
                    ' range.
                    Y_Current = Y_NG_Min
                    Exit Do
                End If
            Loop
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Mirrors TestAllPointNG2OK over the OK range, converting each sampled OK point to NG.
    ''' </summary>
    Public Sub TestAllPointOK2NG(ByVal X_BuChangMinValue As Double, ByVal Y_BuChangMinValue As Double, ByRef OutListBox As ListBox)
        Dim X_OK_Max As Double = X_MaxOK + 2
        Dim Y_OK_Max As Double = Y_MaxOK + 2
        Dim X_OK_Min As Double = X_MinOK - 2
        Dim Y_OK_Min As Double = Y_MinOK - 2

        Dim X_Current As Double = X_OK_Min
        Dim Y_Current As Double = Y_OK_Min
        Do While True
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()

            X_Current += X_BuChangMinValue
            ' Same ending rule as the NG sweep, applied to the OK range widened by 2.
            If X_Current >= X_OK_Max Then MessageBox.Show("NG值 → OK值 退出时，X值是： " & X_Current & "  Y值是： " & Y_Current) : Exit Sub

            Do While True
                Y_Current += Y_BuChangMinValue
                If Y_Current < Y_OK_Max Then
                    Dim PoinOK As New Coord_XY(X_Current, Y_Current)
                    Dim PoinNG As New Coord_XY
                    Dim EorrString As String = ""
                    Dim IsEorr As Boolean
                    ' Passing True refreshes and shows the calibration form for every sample.
                    PoinNG = GetNG_FromOK_InsideDebug(PoinOK, IsEorr, EorrString, True)
                    If IsEorr Then

                        Dim a As DialogResult = MessageBox.Show("执行出错！是否终止测试？", "终止测试吗？", MessageBoxButtons.YesNo)
                        If a = DialogResult.Yes Then Exit Do
                    End If

                    OutListBox.Items.Insert(0, "PoinOK:" & PoinOK.X & "," & PoinOK.Y & "  →PointNG:" & PoinNG.X & "," & PoinNG.Y)
                    Application.DoEvents()
                    Application.DoEvents()
                Else
                    Y_Current = Y_OK_Min
                    Exit Do
                End If
            Loop
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Public entry point; it passes straight through to the debug version.
    ''' </summary>
    Public Function GetOK_FromNG(ByVal PointNG_In As Coord_XY, ByRef IsEorrRun As Boolean, ByRef OutEorrString As String, ByVal IsShowCalibFrom As Boolean) As Coord_XY
        Return GetOK_FromNG_InsideDebug(PointNG_In, IsEorrRun, OutEorrString, IsShowCalibFrom)
    End Function
    ''' <summary>
    ''' Picks the cell from the grid, fits NG-to-OK on that cell's four corners, and maps the input.
    ''' On a lookup failure it sets IsEorr and OutEorrString and returns (0,0).
    ''' </summary>
    Public Function GetOK_FromNG_InsideDebug(ByVal PointNG_In As Coord_XY, ByRef IsEorr As Boolean, ByRef OutEorrString As String, ByVal IsShowCalibFrom As Boolean) As Coord_XY
        Dim HangNume_DianWei As Integer '用于保存定位行的 行，列号
        Dim LeiNume_DianWei As Integer
        ' The cell is found with the grid and range of the mode's set, whichever side the input
        ' point belongs to.
        If DenChaShuLeiIs_Object = DenChaShuLeiIs.Pram_OK Then
            If PointNG_In.X >= X_MaxOK Then      '查找列号
                ' Clamping to LeiNumMax-1 keeps the LeiNume_DianWei+1 corner inside the table.
                ' Without it, an input exactly on the maximum would give index LeiNumMax.
                LeiNume_DianWei = LeiNumMax - 1
            ElseIf PointNG_In.X <= X_MinOK Then
                LeiNume_DianWei = 1
            Else
                ' Int floors the offset in steps. With base X 100 and step 10, an X of 125 gives
                ' Int(2.5)+1 = 3, so columns 3 and 4 frame it.
                LeiNume_DianWei = Int((PointNG_In.X - PointBast_X1Y1.X) / DenChaShuLei_X) + 1
            End If
            If PointNG_In.Y >= Y_MaxOK Then      '查找行号
                HangNume_DianWei = RowNumMax - 1
            ElseIf PointNG_In.Y <= Y_MinOK Then
                HangNume_DianWei = 1
            Else
                ' Rows follow Y in the same way. With base Y 50 and step 5, a Y of 62 gives
                ' Int(2.4)+1 = 3.
                HangNume_DianWei = Int((PointNG_In.Y - PointBast_X1Y1.Y) / DenChaShuLei_Y) + 1
            End If

        ElseIf DenChaShuLeiIs_Object = DenChaShuLeiIs.Pram_NG Then
            If PointNG_In.X >= X_MaxNG Then      '查找列号
                LeiNume_DianWei = LeiNumMax - 1
            ElseIf PointNG_In.X <= X_MinNG Then
                LeiNume_DianWei = 1
            Else
                LeiNume_DianWei = Int((PointNG_In.X - PointBast_X1Y1.X) / DenChaShuLei_X) + 1
            End If
            If PointNG_In.Y >= Y_MaxNG Then      '查找行号
                HangNume_DianWei = RowNumMax - 1
            ElseIf PointNG_In.Y <= Y_MinNG Then
                HangNume_DianWei = 1
            Else
                HangNume_DianWei = Int((PointNG_In.Y - PointBast_X1Y1.Y) / DenChaShuLei_Y) + 1
            End If
        Else
            ' With an unknown mode both indices stay 0, and the corner lookups below decide the
            ' outcome.
            MessageBox.Show("未知数列！出错！")
        End If

        '进行桃选
        Dim IsHave_LeftDown, IsHave_LeftUp, IsHave_RightUp, IsHave_RightDown As Int16
        ' Each count must be exactly 1 for the four-point fit below to have all of its corners.
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei, "列号", LeiNume_DianWei, IsHave_LeftDown, Row_LeftDown)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei + 1, "列号", LeiNume_DianWei, IsHave_LeftUp, Row_LeftUp)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei + 1, "列号", LeiNume_DianWei + 1, IsHave_RightUp, Row_RightUp)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei, "列号", LeiNume_DianWei + 1, IsHave_RightDown, Row_RightDown)
        '判断查找是不是成功
        If IsHave_LeftDown <> 1 Or IsHave_LeftUp <> 1 Or IsHave_RightUp <> 1 Or IsHave_RightDown <> 1 Then
            ' This runs when any corner is found zero times or more than once. The method then
            ' sets the error flag and text and returns (0,0) before the calibration is touched.
            MessageBox.Show("查找时，有行数大于1超出范围！")
            IsEorr = True
            OutEorrString = "查找时，有行数大于1超出范围！"
            Return New Coord_XY(0, 0)
        End If

        '====计算矫正矩阵====
        CalibNPointToNPoint_NgToOk.NumPoints = 4
        CalibNPointToNPoint_NgToOk.DOFsToCompute = CType(7, CogNPointToNPointDOFConstants)
        '起始区域 赋值
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointX(0, Row_LeftDown("X_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointY(0, Row_LeftDown("Y_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointX(1, Row_LeftUp("X_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointY(1, Row_LeftUp("Y_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointX(2, Row_RightUp("X_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointY(2, Row_RightUp("Y_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointX(3, Row_RightDown("X_ok"))
        CalibNPointToNPoint_NgToOk.SetUncalibratedPointY(3, Row_RightDown("Y_ok"))
        '目标区域 赋值
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointX(0, Row_LeftDown("X_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointY(0, Row_LeftDown("Y_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointX(1, Row_LeftUp("X_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointY(1, Row_LeftUp("Y_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointX(2, Row_RightUp("X_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointY(2, Row_RightUp("Y_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointX(3, Row_RightDown("X_NG"))
        CalibNPointToNPoint_NgToOk.SetRawCalibratedPointY(3, Row_RightDown("Y_NG"))

        ' Calibrate must run after all eight pairs are set, before the computed transform is
        ' requested.
        CalibNPointToNPoint_NgToOk.Calibrate()

        Dim PointOK_OutPut As New Coord_XY
        ' Maps from raw calibrated space (NG) to uncalibrated space (OK), so an NG input comes out
        ' as an OK point.
        CalibNPointToNPoint_NgToOk.GetComputedUncalibratedFromRawCalibratedTransform().MapPoint(PointNG_In.X, PointNG_In.Y, PointOK_OutPut.X, PointOK_OutPut.Y)

        ' Wraps the fitted calibration in a tool so the editor on the shared form can display it.
        If IsShowCalibFrom Then
            Dim CogCalibNPointToNPointTool_Object As New CogCalibNPointToNPointTool
            CogCalibNPointToNPointTool_Object.Calibration = CalibNPointToNPoint_NgToOk
            Form2_object.CogCalibNPointToNPointEditV21.Subject = CogCalibNPointToNPointTool_Object
            ' Labels the four corner cells by their 行号 and 列号, laid out as they sit in the grid.
            Form2_object.Label1.Text = "左上(" & Row_LeftUp("行号") & "," & Row_LeftUp("列号") & ")" & "   " & " 右上(" & Row_RightUp("行号") & "," & Row_RightUp("列号") & ")" & vbLf & vbLf & "左下(" & Row_LeftDown("行号") & "," & Row_LeftDown("列号") & ")" & "   " & " 右下(" & Row_RightDown("行号") & "," & Row_RightDown("列号") & ")"
            Form2_object.Show()
        End If

        ' On success, IsEorr and OutEorrString are left as the caller passed them.
        Return PointOK_OutPut
    End Function

    ''' <summary>
    ''' Public entry point; it passes straight through to the debug version.
    ''' </summary>
    Public Function GetNG_FromOK(ByVal PointOK_In As Coord_XY, ByRef IsEorrRun As Boolean, ByRef OutEorrString As String, ByVal IsShowCalibFrom As Boolean) As Coord_XY
        Return GetNG_FromOK_InsideDebug(PointOK_In, IsEorrRun, OutEorrString, IsShowCalibFrom)
    End Function

    ''' <summary>
    ''' Same cell selection and corner lookup as GetOK_FromNG_InsideDebug, with the OK and NG roles
    ''' swapped in the fit. The fit is stored in CalibNPointToNPoint_OkToNG.
    ''' </summary>
    Public Function GetNG_FromOK_InsideDebug(ByVal PointOK_In As Coord_XY, ByRef IsEorr As Boolean, ByRef OutEorrString As String, ByVal IsShowCalibFrom As Boolean) As Coord_XY
        Dim HangNume_DianWei As Integer '用于保存定位行的 行，列号
        Dim LeiNume_DianWei As Integer
        If DenChaShuLeiIs_Object = DenChaShuLeiIs.Pram_OK Then
            If PointOK_In.X >= X_MaxOK Then      '查找列号
                LeiNume_DianWei = LeiNumMax - 1
            ElseIf PointOK_In.X <= X_MinOK Then
                LeiNume_DianWei = 1
            Else
                LeiNume_DianWei = Int((PointOK_In.X - PointBast_X1Y1.X) / DenChaShuLei_X) + 1
            End If
            If PointOK_In.Y >= Y_MaxOK Then      '查找行号
                HangNume_DianWei = RowNumMax - 1
            ElseIf PointOK_In.Y <= Y_MinOK Then
                HangNume_DianWei = 1
            Else
                HangNume_DianWei = Int((PointOK_In.Y - PointBast_X1Y1.Y) / DenChaShuLei_Y) + 1
            End If

        ElseIf DenChaShuLeiIs_Object = DenChaShuLeiIs.Pram_NG Then
            ' The input is an OK point here, but in NG mode it is still located with the NG grid
            ' and range.
            If PointOK_In.X >= X_MaxNG Then      '查找列号
                LeiNume_DianWei = LeiNumMax - 1
            ElseIf PointOK_In.X <= X_MinNG Then
                LeiNume_DianWei = 1
            Else
                LeiNume_DianWei = Int((PointOK_In.X - PointBast_X1Y1.X) / DenChaShuLei_X) + 1
            End If
            If PointOK_In.Y >= Y_MaxNG Then      '查找行号
                HangNume_DianWei = RowNumMax - 1
            ElseIf PointOK_In.Y <= Y_MinNG Then
                HangNume_DianWei = 1
            Else
                HangNume_DianWei = Int((PointOK_In.Y - PointBast_X1Y1.Y) / DenChaShuLei_Y) + 1
            End If
        Else
            MessageBox.Show("未知数列！出错！")
        End If

        '进行桃选
        Dim IsHave_LeftDown, IsHave_LeftUp, IsHave_RightUp, IsHave_RightDown As Int16
        ' Each count must be exactly 1 for the four-point fit below to have all of its corners.
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei, "列号", LeiNume_DianWei, IsHave_LeftDown, Row_LeftDown)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei + 1, "列号", LeiNume_DianWei, IsHave_LeftUp, Row_LeftUp)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei + 1, "列号", LeiNume_DianWei + 1, IsHave_RightUp, Row_RightUp)
        PtPdbInside.GetTheFindRow("行号", HangNume_DianWei, "列号", LeiNume_DianWei + 1, IsHave_RightDown, Row_RightDown)
        '判断查找是不是成功
        If IsHave_LeftDown <> 1 Or IsHave_LeftUp <> 1 Or IsHave_RightUp <> 1 Or IsHave_RightDown <> 1 Then
            MessageBox.Show("查找时，有行数大于1超出范围！")
            IsEorr = True
            OutEorrString = "查找时，有行数大于1超出范围！"
            Return New Coord_XY(0, 0)
        End If

        '====计算矫正矩阵====
        CalibNPointToNPoint_OkToNG.NumPoints = 4
        ' Four corner pairs, with the DOF setting given as the raw value 7 cast to the Cognex
        ' enum.
        CalibNPointToNPoint_OkToNG.DOFsToCompute = CType(7, CogNPointToNPointDOFConstants)
        '起始区域 赋值
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointX(0, Row_LeftDown("X_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointY(0, Row_LeftDown("Y_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointX(1, Row_LeftUp("X_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointY(1, Row_LeftUp("Y_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointX(2, Row_RightUp("X_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointY(2, Row_RightUp("Y_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointX(3, Row_RightDown("X_NG"))
        CalibNPointToNPoint_OkToNG.SetUncalibratedPointY(3, Row_RightDown("Y_NG"))
        '目标区域 赋值
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointX(0, Row_LeftDown("X_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointY(0, Row_LeftDown("Y_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointX(1, Row_LeftUp("X_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointY(1, Row_LeftUp("Y_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointX(2, Row_RightUp("X_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointY(2, Row_RightUp("Y_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointX(3, Row_RightDown("X_ok"))
        CalibNPointToNPoint_OkToNG.SetRawCalibratedPointY(3, Row_RightDown("Y_ok"))

        ' Calibrate must run after all eight pairs are set.
        CalibNPointToNPoint_OkToNG.Calibrate()

        Dim PointNG_OutPut As New Coord_XY
        ' Maps from raw calibrated space (OK) to uncalibrated space (NG), so an OK input comes out
        ' as an NG point.
        CalibNPointToNPoint_OkToNG.GetComputedUncalibratedFromRawCalibratedTransform().MapPoint(PointOK_In.X, PointOK_In.Y, PointNG_OutPut.X, PointNG_OutPut.Y)

        If IsShowCalibFrom Then
            Dim CogCalibNPointToNPointTool_Object As New CogCalibNPointToNPointTool
            CogCalibNPointToNPointTool_Object.Calibration = CalibNPointToNPoint_OkToNG
            Form2_object.CogCalibNPointToNPointEditV21.Subject = CogCalibNPointToNPointTool_Object
            ' Labels the four corner cells by their 行号 and 列号, laid out as they sit in the grid.
            Form2_object.Label1.Text = "左上(" & Row_LeftUp("行号") & "," & Row_LeftUp("列号") & ")" & "   " & " 右上(" & Row_RightUp("行号") & "," & Row_RightUp("列号") & ")" & vbLf & vbLf & "左下(" & Row_LeftDown("行号") & "," & Row_LeftDown("列号") & ")" & "   " & " 右下(" & Row_RightDown("行号") & "," & Row_RightDown("列号") & ")"
            Form2_object.Show()
        End If

        ' On success, IsEorr and OutEorrString are left as the caller passed them.
        Return PointNG_OutPut
    End Function

    Public Sub ShowTestForm()
        ' Passes this instance to the test form so the form can run the conversions and sweeps on
        ' it.
        FormBuChangBiaoFastInside_Object.FormShowInside(Me)
    End Sub
End Class
