''' <summary>
''' Keeps a repair offset (dx, dy, Angle) and paste flags for each numbered point, identified by
''' idx. Each point exists in three places: a database-backed grid, a second grid over an in-memory
''' table holding the temporary no-paste flag, and the RePairCoordResult array indexed by idx. Call
''' order: create TiaoPianWeiClass, call SetNewPram to bind the grids and the drawing, then call
''' ReadRepairCoordFromDB_JustUseChangProNO_Inition to trim or pad both tables to the point count
''' and load the array. After that, the selection methods pick rows, and the write methods change
''' grid cells and array slots together. RepairCoord_H_SaveToDB commits pending edits, reloads the
''' array from the database rows and saves. Row selection is mirrored as green or white marks on the
''' drawing, and the two grids scroll together.
''' </summary>
Public Module RepairCoordOffset

 
#Region "弹框-预留"
    ''' <summary>
    ''' Shows the message with an empty caption; the return mode argument does not change what the
    ''' body does.
    ''' </summary>
    Private Sub EorrMessageWithBezer(EorrMessageIn As String, ReturnMode_Enum As FXPLC.ReturnMode)
        FXPLC.HCMessageBoxFormModule.MessageBoxHC.show(EorrMessageIn, "", True)
    End Sub
    ''' <summary>
    ''' Used by the Case Else branches of the class; like the other overload, it only shows the
    ''' message, whatever mode and machine state are passed.
    ''' </summary>
    Private Sub EorrMessageWithBezer(EorrMessageIn As String, ReturnMode_Enum As FXPLC.ReturnMode, Return_MachineStaus As FXPLC.MachineState)
        FXPLC.HCMessageBoxFormModule.MessageBoxHC.show(EorrMessageIn, "", True)
    End Sub
    
#End Region

#Region "结构体_每行的值"
    ''' <summary>
    ''' In-memory copy of one row of both grids, held in RePairCoordResult at the slot equal to the
    ''' row's idx.
    ''' </summary>
    Public Class RepairPointRowValue
        ''' <summary>
        ''' Created with every instance so that X, Y and A can be assigned directly without a
        ''' Nothing check.
        ''' </summary>
        Public OffsetValue As Coord_T_Coord.Coord_XYA = New Coord_T_Coord.Coord_XYA
        Public IsCheckRePaste As Boolean '是否检测重贴
        ''' <summary>
        ''' Mirrors the 永久不贴 column of the database table.
        ''' </summary>
        Public IsSetNotPaste As Boolean
        ''' <summary>
        ''' Mirrors the temporary table, not the database; ResetLiShiTable clears it for every row.
        ''' </summary>
        Public IsSetNotPaste_LinShi As Boolean '临时不贴，监视不复除！
    End Class
#End Region

#Region "调整方向"
    '调整方向
    Public Enum Offset_Type
        ''' <summary>
        ''' Picks which components a write touches: Only_X, Only_Y and Only_A change one of dx, dy
        ''' and Angle; Only_XYA changes all three.
        ''' </summary>
        Only_X
        Only_Y
        Only_A
        Only_XYA
    End Enum
#End Region

#Region "选择行的类型"

    ''' <summary>
    ''' Remainder-based selections on idx: _4_4 selects idx mod 4 = 0 (4, 8, 12…) and _2_2 selects
    ''' even idx, so the last group of each cycle uses remainder 0.
    ''' </summary>
    Public Enum SelectRowsType
        _4_1 '直接选择：idx模以4余1 的行 
        _4_2
        _4_3
        _4_4
        _2_1
        _2_2
        All
        ''' <summary>
        ''' Clears every selection.
        ''' </summary>
        NothingSelect
        ''' <summary>
        ''' Flips the selection of every row.
        ''' </summary>
        Invent
    End Enum
#End Region

#Region "修改偏移量_ByDataGridView—存于数据库_Or—读取偏移量_从数据库到DataGridView"


    ''' <summary>
    ''' Ties together the database table shown in the main grid (through DB_Inside.bs), a local
    ''' temporary-flag table shown in a second grid, the RePairCoordResult array and the optional
    ''' drawing.
    ''' </summary>
    Public Class TiaoPianWeiClass
        ''' <summary>
        ''' Supplies bs, Table_Inside, ds and the find and save helpers; it must be set by
        ''' SetNewPram before any other method of this class runs.
        ''' </summary>
        Public DB_Inside As FXPLC.A_04_数据库_Access_DB连接类.PLC_Access_DB '数据库连接Pade

        Public WithEvents DataGridViewRepair_Inside As DataGridView '主显示表格
        ''' <summary>
        ''' Indexed directly by idx, so valid idx values are 1 to 2000; slot 0 is left empty by the
        ''' initialisation.
        ''' </summary>
        Public RePairCoordResult(2000) As RepairPointRowValue '实时监控值
        Public DrawLable_Inside As FXPLC.Drawing.DrawMarkPaste '画图画面

        ''' <summary>
        ''' Builds only the schema of the temporary table (idx as Integer, 临时不贴合 as Boolean); its
        ''' rows are added by the initialisation function.
        ''' </summary>
        Public Sub New()
            Dim Column_idx As New DataColumn("idx", GetType(Integer))
            Dim Column_LinShi As New DataColumn("临时不贴合", GetType(Boolean))
            Table_LinShiBiao.Columns.Add(Column_idx)
            Table_LinShiBiao.Columns.Add(Column_LinShi)
        End Sub

        ''' <summary>
        ''' Binds both grids and the drawing, and must run once before selection, write or load
        ''' calls. The rectangle tool is attached to the drawing panel only when a drawing is given
        ''' and IsUseRectangle is True.
        ''' </summary>
        Public Sub SetNewPram(DB_In As FXPLC.A_04_数据库_Access_DB连接类.PLC_Access_DB, DataGridViewRepair As DataGridView, DataGridView_LinShiBiao As DataGridView, DrawLable As FXPLC.Drawing.DrawMarkPaste, IsUseRectangle As Boolean) '设置新的监控参数
            DB_Inside = DB_In
            DrawLable_Inside = DrawLable
            If DrawLable IsNot Nothing And IsUseRectangle = True Then
                ChangInRectangleInside.SetPanel(DrawLable.DrawPanelInside)
            End If

            Me.DataGridViewRepair_Inside = DataGridViewRepair
            ' Binding to the database binding source makes cell edits land in the table behind
            ' DB_Inside.bs rather than in grid-only rows.
            DataGridViewRepair.DataSource = DB_Inside.bs
            '============================主显示表格

            DataGridViewRepair_Inside.SelectionMode = DataGridViewSelectionMode.FullRowSelect '整行选中

            DataGridViewRepair_Inside.AllowUserToAddRows = False
            DataGridViewRepair_Inside.AllowUserToOrderColumns = False
            DataGridViewRepair_Inside.AllowUserToResizeColumns = False
            DataGridViewRepair_Inside.AllowUserToResizeRows = False
            DataGridViewRepair_Inside.RowHeadersWidth = 4
            DataGridViewRepair_Inside.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '禁止设置行宽
            DataGridViewRepair_Inside.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DataGridViewRepair_Inside.ColumnHeadersHeight = 60 '设置标题高度

            DataGridViewRepair_Inside.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader

            '设置列宽
            DataGridViewRepair_Inside.Columns("idx").Width = 30
            ' The class reads cells by these column names everywhere, so the bound table must
            ' provide idx, dx, dy, Angle, 检测重贴 and 永久不贴.
            DataGridViewRepair_Inside.Columns("dx").Width = 42
            DataGridViewRepair_Inside.Columns("dy").Width = 42
            DataGridViewRepair_Inside.Columns("Angle").Width = 42
            DataGridViewRepair_Inside.Columns("检测重贴").Width = 40
            DataGridViewRepair_Inside.Columns("永久不贴").Width = 40

            ' idx is the key into RePairCoordResult and the drawing marks, so users must not edit
            ' it.
            DataGridViewRepair_Inside.Columns("idx").ReadOnly = True
            ' Sorting by idx makes the displayed order follow idx, which
            ' SetFirstSelectRowToAllSelect and IsAllSelectRowsSameValue rely on when they treat
            ' the first selected row as the source.
            DataGridViewRepair_Inside.Sort(DataGridViewRepair_Inside.Columns("idx"), System.ComponentModel.ListSortDirection.Ascending)

            DataGridViewRepair_Inside.ColumnHeadersDefaultCellStyle.Font = New Font("标楷体", 8)
            DataGridViewRepair_Inside.DefaultCellStyle.Font = New Font("细明体", 8)
            ' Starts with nothing selected, so no row is marked green before the user picks any.
            DataGridViewRepair_Inside.ClearSelection()

            ' The temporary grid gets the same layout as the main grid so that its rows line up
            ' beside it for the shared scrolling.
            DataGridViewRepair_Inside_LinShiBiao = DataGridView_LinShiBiao
            DataGridView_LinShiBiao.DataSource = Table_LinShiBiao


            DataGridViewRepair_Inside_LinShiBiao.SelectionMode = DataGridViewSelectionMode.FullRowSelect '整行选中

            DataGridViewRepair_Inside_LinShiBiao.AllowUserToAddRows = False
            DataGridViewRepair_Inside_LinShiBiao.AllowUserToOrderColumns = False
            DataGridViewRepair_Inside_LinShiBiao.AllowUserToResizeColumns = False
            DataGridViewRepair_Inside_LinShiBiao.AllowUserToResizeRows = False
            DataGridViewRepair_Inside_LinShiBiao.RowHeadersWidth = 4
            DataGridViewRepair_Inside_LinShiBiao.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '禁止设置行宽
            DataGridViewRepair_Inside_LinShiBiao.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DataGridViewRepair_Inside_LinShiBiao.ColumnHeadersHeight = 60 '设置标题高度


            DataGridViewRepair_Inside_LinShiBiao.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader

            '设置列宽
            DataGridViewRepair_Inside_LinShiBiao.Columns("idx").Width = 30

            DataGridViewRepair_Inside_LinShiBiao.Columns("临时不贴合").Width = 40

            DataGridViewRepair_Inside_LinShiBiao.Columns("idx").ReadOnly = True
            ' Sorting by idx here too keeps row n of both grids on the same idx, provided both
            ' tables hold the same idx set, which the initialisation ensures.
            DataGridViewRepair_Inside_LinShiBiao.Sort(DataGridViewRepair_Inside_LinShiBiao.Columns("idx"), System.ComponentModel.ListSortDirection.Ascending)

            DataGridViewRepair_Inside_LinShiBiao.ColumnHeadersDefaultCellStyle.Font = New Font("标楷体", 8)
            DataGridViewRepair_Inside_LinShiBiao.DefaultCellStyle.Font = New Font("细明体", 8)
            DataGridViewRepair_Inside_LinShiBiao.ClearSelection()
        End Sub


#Region "临时不贴表"
        ''' <summary>
        ''' Declared WithEvents so its Scroll handler can drive the main grid.
        ''' </summary>
        Private WithEvents DataGridViewRepair_Inside_LinShiBiao As DataGridView

        ''' <summary>
        ''' Created empty; New adds its columns and the initialisation function adds its rows.
        ''' </summary>
        Private Table_LinShiBiao As New DataTable
#End Region


#Region "选择－对DataGridView"
        ''' <summary>
        ''' Sets Selected on every row from its idx remainder, replacing the previous selection
        ''' instead of adding to it. For example, ModValue 4 with ModResultValue 1 selects idx 1, 5,
        ''' 9 and clears every other row.
        ''' </summary>
        Private Sub SelectModle(ModValue As Integer, ModResultValue As Integer)
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                If RowTemp.Cells("idx").Value Mod ModValue = ModResultValue Then
                    RowTemp.Selected = True
                Else
                    RowTemp.Selected = False

                End If
            Next
        End Sub
        ''' <summary>
        ''' Maps the enum to a remainder selection or a bulk action, then recolours the drawing. An
        ''' unknown value shows a message and returns before recolouring.
        ''' </summary>
        Public Sub SelectRows(SelectRowsType_In As SelectRowsType)

            Select Case SelectRowsType_In
                Case SelectRowsType._4_1
                    SelectModle(4, 1)
                Case SelectRowsType._4_2
                    SelectModle(4, 2)
                Case SelectRowsType._4_3
                    SelectModle(4, 3)
                Case SelectRowsType._4_4
                    ' Remainder 0 here is the fourth row of each group of four: idx 4, 8, 12.
                    SelectModle(4, 0)
                Case SelectRowsType._2_1
                    SelectModle(2, 1)
                Case SelectRowsType._2_2
                    ' Remainder 0 selects the even idx: 2, 4, 6.
                    SelectModle(2, 0)
                Case SelectRowsType.All
                    DataGridViewRepair_Inside.SelectAll()
                Case SelectRowsType.Invent
                    ' Inverts the current selection row by row; for example, after _2_1 this
                    ' leaves the even idx selected.
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                        RowTemp.Selected = Not RowTemp.Selected
                    Next
                Case SelectRowsType.NothingSelect
                    DataGridViewRepair_Inside.ClearSelection()
                Case Else
                    EorrMessageWithBezer("SelectRows函数无这个数据11", FXPLC.ReturnMode.NormalContinue, FXPLC.MachineState.EmergencyStop)
                    Exit Sub
            End Select
            ' Needed because programmatic selection changes do not pass through the MouseUp
            ' handler that normally recolours the drawing.
            SetSelectColor()
        End Sub
#End Region

#Region "写入偏移量"
        ''' <summary>
        ''' Adds the value to dx of each selected row (through WriteOffset, which increments rather
        ''' than sets).
        ''' </summary>
        Public Sub WriteOffset_X(ToWriteOffset_X As Double)
            WriteOffset(New Coord_T_Coord.Coord_XYA(ToWriteOffset_X, 0, 0), Offset_Type.Only_X)
        End Sub
        Public Sub WriteOffset_Y(ToWriteOffset_Y As Double)
            WriteOffset(New Coord_T_Coord.Coord_XYA(0, ToWriteOffset_Y, 0), Offset_Type.Only_Y)
        End Sub
        Public Sub WriteOffset_A(ToWriteOffset_A As Double)
            WriteOffset(New Coord_T_Coord.Coord_XYA(0, 0, ToWriteOffset_A), Offset_Type.Only_A)
        End Sub


        ''' <summary>
        ''' Writes the chosen components, formatted to three decimals, into both the grid cells and
        ''' the array slot for the row's idx; components not named by the type stay untouched. For
        ''' example, an X of 1.23456 is written as "1.235". It does not save.
        ''' </summary>
        Public Sub SetRowNewValue(RowTemp As DataGridViewRow, WriteOffset_Type As Offset_Type, ValueCoord_XYA As Coord_T_Coord.Coord_XYA)
            ' idx is read as Double and rounded by CInt; it must fall in 0 to 2000 and its array
            ' slot must already hold an object, which UpdateMemoryValue_OneRow creates.
            Dim idx_double As Double = CDbl(RowTemp.Cells("idx").Value)

            Select Case WriteOffset_Type
                Case Offset_Type.Only_X
                    RowTemp.Cells("dx").Value = ValueCoord_XYA.X.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.X = ValueCoord_XYA.X.ToString("0.000")
                Case Offset_Type.Only_Y
                    RowTemp.Cells("dy").Value = ValueCoord_XYA.Y.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.Y = ValueCoord_XYA.Y.ToString("0.000")
                Case Offset_Type.Only_A
                    RowTemp.Cells("Angle").Value = ValueCoord_XYA.A.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.A = ValueCoord_XYA.A.ToString("0.000")
                Case Offset_Type.Only_XYA
                    RowTemp.Cells("dx").Value = ValueCoord_XYA.X.ToString("0.000")
                    RowTemp.Cells("dy").Value = ValueCoord_XYA.Y.ToString("0.000")
                    RowTemp.Cells("Angle").Value = ValueCoord_XYA.A.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.X = ValueCoord_XYA.X.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.Y = ValueCoord_XYA.Y.ToString("0.000")
                    RePairCoordResult(CInt(idx_double)).OffsetValue.A = ValueCoord_XYA.A.ToString("0.000")
                Case Else
                    EorrMessageWithBezer("SetRowNewValue函数无这个数据", FXPLC.ReturnMode.NormalContinue, FXPLC.MachineState.EmergencyStop)
                    Exit Sub
            End Select
        End Sub
        ''' <summary>
        ''' Applies the current selection to every row: selected rows get True and all others get
        ''' False, in both the grid and the array; nothing reaches the database until the next save.
        ''' </summary>
        Public Sub SetCheckRePaste() '设置选择为: 检测重贴
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                RowTemp.Cells("检测重贴").Value = RowTemp.Selected
                RePairCoordResult(RowTemp.Cells("idx").Value).IsCheckRePaste = RowTemp.Selected
            Next
        End Sub
        ''' <summary>
        ''' Same rule as SetCheckRePaste, for the 永久不贴 column and IsSetNotPaste.
        ''' </summary>
        Public Sub SetCheckNoPaste() '设置选择为: 永久不贴
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                RowTemp.Cells("永久不贴").Value = RowTemp.Selected
                Dim IDxnumber As Integer = RowTemp.Cells("idx").Value
                RePairCoordResult(IDxnumber).IsSetNotPaste = RowTemp.Selected
            Next
        End Sub
        ''' <summary>
        ''' Writes the temporary flag to the array and to the temporary table row with the same idx;
        ''' the main grid's cells are not touched.
        ''' </summary>
        Public Sub SetCheckNoPaste_LinShi() '设置选择为: 临时不贴合
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                Dim IDxnumber As Integer = RowTemp.Cells("idx").Value
                RePairCoordResult(IDxnumber).IsSetNotPaste_LinShi = RowTemp.Selected
                ' idx and the flag are passed as text through the helper's String parameters and
                ' looked up with a filter such as idx='7'.
                UpdateOneCell_RepairCoordOffset(Table_LinShiBiao, "idx", IDxnumber, "临时不贴合", RowTemp.Selected)
            Next
        End Sub
        ''' <summary>
        ''' Clears only the temporary flag, for every idx shown in the main grid, in both the array
        ''' and the temporary table; offsets and the permanent flags are kept.
        ''' </summary>
        Public Sub ResetLiShiTable()  '当停止的时候，清除临时内存!
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                Dim IDxnumber As Integer = RowTemp.Cells("idx").Value
                RePairCoordResult(IDxnumber).IsSetNotPaste_LinShi = False
                UpdateOneCell_RepairCoordOffset(Table_LinShiBiao, "idx", IDxnumber, "临时不贴合", False)
            Next
        End Sub


        ''' <summary>
        ''' Adds the increment to the current cell value of each selected row. For example, a dx
        ''' cell of 1.200 plus an X of 0.05 becomes "1.250". Unlike WriteOffset_OneRow, it does not
        ''' save, so callers follow it with RepairCoord_H_SaveToDB.
        ''' </summary>
        Public Sub WriteOffset(WriteOffset_Value As Coord_T_Coord.Coord_XYA, WriteOffset_Type As Offset_Type)
            ' A single temporary value is reused for every row; SetRowNewValue reads only the
            ' components named by the type, so values left from an earlier row do no harm.
            Dim WriteOffset_Value_Temp As New Coord_T_Coord.Coord_XYA(0, 0, 0)

            Select Case WriteOffset_Type
                Case Offset_Type.Only_X
                    ' Each selected row is updated on its own, so the order of SelectedRows does
                    ' not affect the result.
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.X = CDbl(RowTemp.Cells("dx").Value + WriteOffset_Value.X).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_X, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_Y
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.Y = CDbl(RowTemp.Cells("dy").Value + WriteOffset_Value.Y).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_Y, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_A
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.A = CDbl(RowTemp.Cells("Angle").Value + WriteOffset_Value.A).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_A, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_XYA
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.X = CDbl(RowTemp.Cells("dx").Value + WriteOffset_Value.X).ToString("0.000")
                        WriteOffset_Value_Temp.Y = CDbl(RowTemp.Cells("dy").Value + WriteOffset_Value.Y).ToString("0.000")
                        WriteOffset_Value_Temp.A = CDbl(RowTemp.Cells("Angle").Value + WriteOffset_Value.A).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_XYA, WriteOffset_Value_Temp)
                    Next
                Case Else
                    EorrMessageWithBezer("WriteOffset函数无这个数据", FXPLC.ReturnMode.NormalContinue, FXPLC.MachineState.EmergencyStop)
                    Exit Sub
            End Select
            WriteOffset_Value_Temp = Nothing
        End Sub
        ''' <summary>
        ''' Adds the increment to the single row whose idx equals RowIdxNumber, then saves and
        ''' reloads everything. If no row matches, it returns without changing or saving anything.
        ''' </summary>
        Public Sub WriteOffset_OneRow(WriteOffset_Value As Coord_T_Coord.Coord_XYA, WriteOffset_Type As Offset_Type, RowIdxNumber As Integer)
            Dim WriteOffset_Value_Temp As New Coord_T_Coord.Coord_XYA(0, 0, 0)
            Dim OneRow As DataGridViewRow = Nothing
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                If RowTemp.Cells("idx").Value = RowIdxNumber Then
                    ' Adds the found row to the selection without clearing other rows, and does
                    ' not recolour the drawing.
                    RowTemp.Selected = True
                    OneRow = RowTemp
                End If
            Next
            If OneRow Is Nothing Then Exit Sub

            Select Case WriteOffset_Type
                Case Offset_Type.Only_X
                    WriteOffset_Value_Temp.X = CDbl(OneRow.Cells("dx").Value + WriteOffset_Value.X).ToString("0.000")
                    SetRowNewValue(OneRow, Offset_Type.Only_X, WriteOffset_Value_Temp)
                Case Offset_Type.Only_Y
                    WriteOffset_Value_Temp.Y = CDbl(OneRow.Cells("dy").Value + WriteOffset_Value.Y).ToString("0.000")
                    SetRowNewValue(OneRow, Offset_Type.Only_Y, WriteOffset_Value_Temp)
                Case Offset_Type.Only_A
                    WriteOffset_Value_Temp.A = CDbl(OneRow.Cells("Angle").Value + WriteOffset_Value.A).ToString("0.000")
                    SetRowNewValue(OneRow, Offset_Type.Only_A, WriteOffset_Value_Temp)
                Case Offset_Type.Only_XYA
                    WriteOffset_Value_Temp.X = CDbl(OneRow.Cells("dx").Value + WriteOffset_Value.X).ToString("0.000")
                    WriteOffset_Value_Temp.Y = CDbl(OneRow.Cells("dy").Value + WriteOffset_Value.Y).ToString("0.000")
                    WriteOffset_Value_Temp.A = CDbl(OneRow.Cells("Angle").Value + WriteOffset_Value.A).ToString("0.000")
                    SetRowNewValue(OneRow, Offset_Type.Only_XYA, WriteOffset_Value_Temp)
                Case Else
                    EorrMessageWithBezer("WriteOffset函数无这个数据", FXPLC.ReturnMode.NormalContinue, FXPLC.MachineState.EmergencyStop)
                    Exit Sub
            End Select
            WriteOffset_Value_Temp = Nothing
            ' Commits, reloads the whole array from the database rows and saves, so this one-row
            ' write is persisted at once.
            RepairCoord_H_SaveToDB()


        End Sub

        ''' <summary>
        ''' Puts raw text into any named column of the selected rows without touching
        ''' RePairCoordResult; the array catches up only on the next RepairCoord_H_SaveToDB or
        ''' UpdateMemoryValue_OneRow.
        ''' </summary>
        Public Sub WriteSelectedRowColumnValue(ColumnName As String, WriValue As String)
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                If RowTemp.Selected = True Then
                    RowTemp.Cells(ColumnName).Value = WriValue
                End If
            Next
        End Sub


        ''' <summary>
        ''' Sets the given value instead of adding it. For example, an X of 0.5 makes dx of every
        ''' selected row "0.500"; nothing is saved here.
        ''' </summary>
        Public Sub WriteCellValue(WriteCellValue_Value As Coord_T_Coord.Coord_XYA, WriteCellValue_Type As Offset_Type)
            Dim WriteOffset_Value_Temp As New Coord_T_Coord.Coord_XYA(0, 0, 0)

            Select Case WriteCellValue_Type
                Case Offset_Type.Only_X
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.X = (WriteCellValue_Value.X).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_X, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_Y
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.Y = (WriteCellValue_Value.Y).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_Y, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_A
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.A = (WriteCellValue_Value.A).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_A, WriteOffset_Value_Temp)
                    Next
                Case Offset_Type.Only_XYA
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.SelectedRows
                        WriteOffset_Value_Temp.X = (WriteCellValue_Value.X).ToString("0.000")
                        WriteOffset_Value_Temp.Y = (WriteCellValue_Value.Y).ToString("0.000")
                        WriteOffset_Value_Temp.A = (WriteCellValue_Value.A).ToString("0.000")
                        SetRowNewValue(RowTemp, Offset_Type.Only_XYA, WriteOffset_Value_Temp)
                    Next
                Case Else
                    EorrMessageWithBezer("WriteCellValue函数无这个数据", FXPLC.ReturnMode.NormalContinue, FXPLC.MachineState.EmergencyStop)
                    Exit Sub
            End Select
            WriteOffset_Value_Temp = Nothing
        End Sub
        ''' <summary>
        ''' Walks the rows in displayed (idx-sorted) order. The first selected row is the source,
        ''' and every later selected row receives its dx, dy and Angle. For example, with idx 3 (dx
        ''' 0.1), 7 and 9 selected, rows 7 and 9 get dx "0.100". With fewer than two selected rows
        ''' nothing changes.
        ''' </summary>
        Public Sub SetFirstSelectRowToAllSelect() '把第一个的数值设置到所有的选中的一行之中去！
            Dim WriteOffset_Value_Temp As New Coord_T_Coord.Coord_XYA(0, 0, 0)
            Dim OldRow As DataGridViewRow = Nothing
            For Each NewRow As DataGridViewRow In DataGridViewRepair_Inside.Rows
                If NewRow.Selected = True Then
                    If OldRow Is Nothing Then
                        OldRow = NewRow
                    Else
                        ' OldRow never changes after being set, so every later selected row
                        ' receives the same three values.
                        WriteOffset_Value_Temp.X = CDbl(OldRow.Cells("dx").Value).ToString("0.000")
                        WriteOffset_Value_Temp.Y = CDbl(OldRow.Cells("dy").Value).ToString("0.000")
                        WriteOffset_Value_Temp.A = CDbl(OldRow.Cells("Angle").Value).ToString("0.000")
                        SetRowNewValue(NewRow, Offset_Type.Only_XYA, WriteOffset_Value_Temp)
                    End If
                Else
                    Continue For
                End If
            Next
            WriteOffset_Value_Temp = Nothing
            OldRow = Nothing
        End Sub
        ''' <summary>
        ''' Compares each later selected row with the first selected row, dx then dy then Angle, and
        ''' stops at the first difference with a message naming that idx. With zero or one selected
        ''' row it reports success and returns True.
        ''' </summary>
        Public Function IsAllSelectRowsSameValue() As Boolean '查看，所有的选择行的值，都已经统一
            Dim FristRow As DataGridViewRow = Nothing
            For Each NewRow As DataGridViewRow In DataGridViewRepair_Inside.Rows
                If NewRow.Selected = True Then
                    If FristRow Is Nothing Then
                        FristRow = NewRow
                    Else
                        If NewRow.Cells("dx").Value <> FristRow.Cells("dx").Value Then
                            FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("第:idx= " & NewRow.Cells("idx").Value & " 的行的: dx 值不统一！", "", True)
                            Return False
                        End If
                        If NewRow.Cells("dy").Value <> FristRow.Cells("dy").Value Then
                            FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("第:idx= " & NewRow.Cells("idx").Value & " 的行的: dy 值不统一！", "", True)
                            Return False
                        End If
                        If NewRow.Cells("Angle").Value <> FristRow.Cells("Angle").Value Then
                            FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("第:idx= " & NewRow.Cells("idx").Value & " 的行的: Angle 值不统一！", "", True)
                            Return False
                        End If

                    End If

                Else
                    Continue For
                End If
            Next
            FXPLC.HCMessageBoxFormModule.MessageBoxHC.show("所有选择行的 数值都已经统一！", "", True)
            Return True
        End Function
#End Region

#Region "设置初始化"

        ''' <summary>
        ''' Makes both tables hold exactly idx 1 to NeedRepairPointCounts, then rebuilds the array
        ''' from them. A count of 0 or any exception returns False, with the reason (and the stack
        ''' trace for an exception) in EorrOut.
        ''' </summary>
        Public Function ReadRepairCoordFromDB_JustUseChangProNO_Inition(NeedRepairPointCounts As Integer, ByRef EorrOut As String) As Boolean
            If NeedRepairPointCounts = 0 Then
                EorrOut = "NeedRepairPointCounts 输入的值为0"
                Return False
            End If
            Try
                Dim CellChang As Boolean = False
                ' After each deletion the table is saved and the scan restarts from the first row
                ' instead of continuing an enumeration over a table it has just changed. Exit Do
                ' is reached only after a full pass deletes nothing. For example, with a count of
                ' 3 and rows 1 to 5, the passes remove 4, then 5, then finish.
                Do
MCheckNextRow:
                    For Each MRow As DataRow In DB_Inside.Table_Inside.Rows
                        If CInt(MRow("idx").ToString) > NeedRepairPointCounts Then
                            MRow.Delete()
                            CellChang = True
                            DB_Inside.H_SaveToDB()
                            GoTo MCheckNextRow
                        End If
                    Next
                    Exit Do
                Loop

                Do
MCheckNextRow_LinShi:
                    ' Uses the same restart pattern for the temporary table, so its idx set ends
                    ' up matching the database table's.
                    For Each MRow As DataRow In Table_LinShiBiao.Rows
                        If CInt(MRow("idx").ToString) > NeedRepairPointCounts Then
                            MRow.Delete()
                            CellChang = True
                            DB_Inside.H_SaveToDB()
                            GoTo MCheckNextRow_LinShi
                        End If
                    Next
                    Exit Do
                Loop
                ' Appends any missing idx from 1 to the count to both tables, with zero offsets
                ' and False flags; the sort on the grids puts them in place. For example, a count
                ' of 5 with rows 1 to 3 adds rows 4 and 5.
                For i As Integer = 1 To NeedRepairPointCounts
                    ' This check uses DB_Inside's own lookup, while the temporary table is checked
                    ' with this class's IsCanFindThisRow.
                    If DB_Inside.IsCanFindThisRow("idx", i) = False Then
                        Dim Tr As DataRow = DB_Inside.ds.Tables(0).NewRow() '获取设置
                        Tr("dx") = "0"
                        Tr("dy") = "0"
                        Tr("Angle") = "0"
                        Tr("idx") = i
                        Tr("永久不贴") = False
                        Tr("检测重贴") = False
                        DB_Inside.ds.Tables(0).Rows.InsertAt(Tr, DB_Inside.ds.Tables(0).Rows.Count)

                        CellChang = True

                    End If

                    If IsCanFindThisRow(Table_LinShiBiao, "idx", i) = False Then
                        Dim Tr As DataRow = Table_LinShiBiao.NewRow() '获取设置
                        Tr("idx") = i
                        Tr("临时不贴合") = False
                        Table_LinShiBiao.Rows.InsertAt(Tr, Table_LinShiBiao.Rows.Count)
                        CellChang = True
                    End If
                Next

                ' One save at the end covers all insertions; CellChang is also set by changes to
                ' the temporary table alone, which triggers this save as well.
                If CellChang = True Then
                    DB_Inside.H_SaveToDB()
                End If

                ' ReDim drops every earlier RepairPointRowValue, so no slot above the new count
                ' keeps stale values; slots 1 to the count are then rebuilt from rows now known to
                ' exist.
                ReDim RePairCoordResult(2000)
                RePairCoordResult(0) = Nothing
                For i As Integer = 1 To NeedRepairPointCounts
                    UpdateMemoryValue_OneRow(i)
                Next

            Catch ex As Exception
                EorrOut = ex.Message + vbCrLf + ex.StackTrace
                Return False
            End Try
            Return True
        End Function

#End Region

#Region "写入、读取数据库"

        ''' <summary>
        ''' Builds a filter such as idx='12' (apostrophes doubled, then every space removed,
        ''' including any inside the searched text). Returns True for one or more matches, and False
        ''' for none or after showing an error message.
        ''' </summary>
        Public Function IsCanFindThisRow(DataTableIn As DataTable, Find_Name As String, Find_Name_Text As String) As Boolean '查找这个行存不存在！
            Try
                Dim MRow As DataRow()
                Dim SelectString As String
                SelectString = Find_Name + " = ' " + Replace(Find_Name_Text, "'", "''") + " ' "
                SelectString = SelectString.Replace(" ", "") '去除空格
                MRow = DataTableIn.Select(SelectString)

                If MRow.Count = 0 Then
                    Return False
                End If
                If MRow.Count > 1 Then
                    Return True
                End If
                If MRow.Count = 1 Then
                    Return True
                End If
                Return False
            Catch ex As Exception
                MessageBox.Show("数据库连接时出错:" & ex.Message, " ")
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Sets the field only when exactly one row matches; zero or several matches show a message
        ''' and change nothing. The return value is True only when an exception occurred, and False
        ''' both on success and when no single row matched.
        ''' </summary>
        Public Function UpdateOneCell_RepairCoordOffset(DataTableIn As DataTable, Find_Name As String, Find_Name_Text As String, GoToUpdate_RecordName As String, UpdateNewString As String) As Boolean '更新一个数据！
            Dim ReturnBoolValue As Boolean = False
            Try
                Dim MRow As DataRow()
                Dim SelectString As String
                SelectString = Find_Name + " = ' " + Replace(Find_Name_Text, "'", "''") + " ' "
                SelectString = SelectString.Replace(" ", "") '去除空格
                MRow = DataTableIn.Select(SelectString)
                If MRow.Count = 0 Then
                    MessageBox.Show("数据库没有定义有：《" & Find_Name_Text & "》这一记录行", "UpdateOneCell_RepairCoordOffset 报错")
                End If
                If MRow.Count > 1 Then
                    MessageBox.Show("数据库中有多行：《" & Find_Name_Text & "》的记录行", "UpdateOneCell_RepairCoordOffset 报错")
                End If
                If MRow.Count = 1 Then
                    ' BeginEdit and EndEdit commit the change as one edit of the row.
                    MRow(0).BeginEdit()
                    MRow(0)(GoToUpdate_RecordName) = UpdateNewString
                    MRow(0).EndEdit()
                End If
            Catch ex As Exception
                MessageBox.Show("UpdateOneCell_RepairCoordOffset出错:" & ex.Message, " ")
                ReturnBoolValue = True
            End Try
            Return ReturnBoolValue
        End Function

        ''' <summary>
        ''' Returns the field as text when exactly one row matches; otherwise it shows a message and
        ''' returns Nothing. It uses the same space-stripped filter as IsCanFindThisRow.
        ''' </summary>
        Public Function ReadOneCell_RepairCoordOffset(DataTableIn As DataTable, Find_Name As String, Find_Name_Text As String, GoToGet_RecordName As String) As String
            Try
                Dim MRow As DataRow()
                Dim SelectString As String
                SelectString = Find_Name + " = ' " + Replace(Find_Name_Text, "'", "''") + " ' "
                SelectString = SelectString.Replace(" ", "") '去除空格
                MRow = DataTableIn.Select(SelectString)

                If MRow.Count = 0 Then
                    MessageBox.Show("ReadOneCell_RepairCoordOffset 函数出错，表格中没有定义有：《" & Find_Name_Text & "》这一记录行")
                End If
                If MRow.Count > 1 Then
                    MessageBox.Show("ReadOneCell_RepairCoordOffset 函数出错，表格中有多行：《" & Find_Name_Text & "》的记录行")
                End If

                If MRow.Count = 1 Then
                    Return MRow(0)(GoToGet_RecordName).ToString
                End If

            Catch ex As Exception
                MessageBox.Show("ReadOneCell_RepairCoordOffset 函数出错，表格出错:" & ex.Message)
            End Try
            Return Nothing
        End Function
#End Region

        ''' <summary>
        ''' Raised once per reloaded idx, after its array slot is filled, carrying the database row
        ''' it was read from.
        ''' </summary>
        Public Event WritOffsetToMemoryValue_FromDataGridView_EvryRowEvent_ed(ByVal RowCurrent As System.Data.DataRow)
        ''' <summary>
        ''' Reloads the array for every idx shown in the main grid; the values come from the
        ''' database rows, not the grid cells, so pending cell edits must be committed first.
        ''' </summary>
        Public Sub WritOffsetToMemoryValue_FromDataGridView()
            For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                ' idx is held as Double and converted to the Integer parameter with rounding.
                Dim IDxnumber As Double = RowTemp.Cells("idx").Value
                UpdateMemoryValue_OneRow(IDxnumber)
            Next
        End Sub
        ''' <summary>
        ''' Creates the slot if it is empty, then copies offsets and flags from the database row and
        ''' the temporary flag from the temporary table. The row must exist in both tables, which
        ''' the initialisation ensures for 1 to the count; the flags arrive as text such as "True"
        ''' and are converted on assignment.
        ''' </summary>
        Public Sub UpdateMemoryValue_OneRow(CurrentIndex As Integer)
            Dim RowTemp As DataRow = DB_Inside.GetTheFindRow("idx", CurrentIndex)
            If RePairCoordResult(CurrentIndex) Is Nothing Then
                Dim RePairCoordResult_temp As New RepairPointRowValue
                RePairCoordResult(CurrentIndex) = RePairCoordResult_temp
            Else

            End If
            RePairCoordResult(CurrentIndex).OffsetValue.X = RowTemp("dx").ToString
            RePairCoordResult(CurrentIndex).OffsetValue.Y = RowTemp("dy").ToString
            RePairCoordResult(CurrentIndex).OffsetValue.A = RowTemp("Angle").ToString
            RePairCoordResult(CurrentIndex).IsSetNotPaste = RowTemp("永久不贴").ToString
            RePairCoordResult(CurrentIndex).IsCheckRePaste = RowTemp("检测重贴").ToString

            RePairCoordResult(CurrentIndex).IsSetNotPaste_LinShi = ReadOneCell_RepairCoordOffset(Table_LinShiBiao, "idx", CurrentIndex, "临时不贴合")

            RaiseEvent WritOffsetToMemoryValue_FromDataGridView_EvryRowEvent_ed(RowTemp)
        End Sub
        ''' <summary>
        ''' Ends pending edits in the binding source and the grid first; otherwise a value still
        ''' being edited in a cell would be missing from both the reloaded array and the saved
        ''' table.
        ''' </summary>
        Public Sub RepairCoord_H_SaveToDB()
            DB_Inside.bs.EndEdit()
            DataGridViewRepair_Inside.EndEdit()
            WritOffsetToMemoryValue_FromDataGridView()
            DB_Inside.H_SaveToDB()
        End Sub


#Region "画图"

        ''' <summary>
        ''' Recolours the drawing after a mouse selection, since the grid raises no call to
        ''' SetSelectColor on its own.
        ''' </summary>
        Private Sub DataGridViewRepair_Inside_MouseUp(sender As Object, e As MouseEventArgs) Handles DataGridViewRepair_Inside.MouseUp
            SetSelectColor()
        End Sub

#Region "排列整齐"

        ''' <summary>
        ''' Copies the first visible row and the horizontal offset so both grids show the same idx
        ''' side by side; this needs both grids to have the same row count, which the initialisation
        ''' keeps.
        ''' </summary>
        Private Sub DataGridViewRepair_Inside_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridViewRepair_Inside.Scroll
            DataGridViewRepair_Inside_LinShiBiao.FirstDisplayedScrollingRowIndex = DataGridViewRepair_Inside.FirstDisplayedScrollingRowIndex
            DataGridViewRepair_Inside_LinShiBiao.HorizontalScrollingOffset = DataGridViewRepair_Inside.HorizontalScrollingOffset
        End Sub
        ''' <summary>
        ''' Mirror of the handler above, so scrolling either grid moves the other.
        ''' </summary>
        Private Sub DataGridView_LinShiBiao_Inside_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridViewRepair_Inside_LinShiBiao.Scroll
            DataGridViewRepair_Inside.FirstDisplayedScrollingRowIndex = DataGridViewRepair_Inside_LinShiBiao.FirstDisplayedScrollingRowIndex
            DataGridViewRepair_Inside.HorizontalScrollingOffset = DataGridViewRepair_Inside_LinShiBiao.HorizontalScrollingOffset
        End Sub

#End Region

        ''' <summary>
        ''' Marks every idx green when its row is selected and white otherwise; with no drawing set,
        ''' it does nothing.
        ''' </summary>
        Public Sub SetSelectColor() '设置颜色显示
            If DrawLable_Inside IsNot Nothing Then
                For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                    Dim IdxNumber As Double = RowTemp.Cells("idx").Value
                    If RowTemp.Selected = True Then
                        DrawLable_Inside.ChangColor_DrawBut_T(IdxNumber, Color.Green) '在指定的坐标上，设置一个按钮
                    Else

                        DrawLable_Inside.ChangColor_DrawBut_T(IdxNumber, Color.White) '在指定的坐标上，设置一个按钮
                    End If
                Next
            End If
        End Sub

#Region "画框"

        ''' <summary>
        ''' Created with a green outline, but attached to a panel only when SetNewPram is asked to
        ''' use the rectangle.
        ''' </summary>
        Private WithEvents ChangInRectangleInside As New FXPLC.PPP.Draw_Rec(Color.Green)

        ''' <summary>
        ''' For a sender whose Type_HC is "Paste", selects the grid row whose idx equals the
        ''' sender's text, adding it to the selection, and marks it green. Any exception, such as a
        ''' sender without these members, is swallowed, so that item is simply skipped.
        ''' </summary>
        Private Sub ChangInRectangle_InRectangle_ed(sender) Handles ChangInRectangleInside.InRectangle_ed
            Try
                If sender.Type_HC = "Paste" Then
                    Dim OutChang As String = sender.text
                    For Each RowTemp As DataGridViewRow In DataGridViewRepair_Inside.Rows
                        ' Compares the cell value with the sender's text, so idx 12 matches the
                        ' text "12".
                        If RowTemp.Cells("idx").Value = OutChang Then
                            RowTemp.Selected = True
                            DrawLable_Inside.ChangColor_DrawBut_T(CInt(OutChang), Color.Green) '在指定的坐标上，设置一个按钮
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try


        End Sub

#End Region

#End Region

    End Class


#End Region


End Module
