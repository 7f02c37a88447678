''' <summary>
''' Builds a row-by-column grid from the compensation database, with one lookup per cell, and shows
''' it in a new read-only window on each call.
''' </summary>
Public Module GlobleModule
    ''' <summary>
    ''' 把补偿表按 行号 x 列号 排成二维表并显示：每格是该点的OK坐标和NG坐标，表中没有的点留空。
    ''' </summary>
    Public Sub AllGet_OutPut2D_Table(ByVal DB_In As FXPLC.A_04_数据库_Access_DB连接类.PLC_Access_DB, ByVal RowNum As Integer, ByVal LeiNum As Integer)
        Dim Table2D As New DataTable("二维补偿表")
        Table2D.Columns.Add("行号", GetType(Integer))
        For Lei As Integer = 1 To LeiNum
            ' The column index equals the 列 number because column 0 holds 行号. Tr(Lei) below relies
            ' on this.
            Table2D.Columns.Add("列" & Lei)
        Next
        For Hang As Integer = 1 To RowNum
            Dim Tr As DataRow = Table2D.Rows.Add(Hang)
            For Lei As Integer = 1 To LeiNum
                Dim Counts As Integer, Row As DataRow = Nothing
                ' For RowNum 3 and LeiNum 4, this runs 12 lookups and fills a grid of 3 rows and 5
                ' columns.
                DB_In.GetTheFindRow("行号", Hang, "列号", Lei, Counts, Row)
                If Row IsNot Nothing Then Tr(Lei) = "OK(" & Row("X_ok") & "," & Row("Y_ok") & ")  NG(" & Row("X_NG") & "," & Row("Y_NG") & ")"
            Next
        Next
        Dim Form2D As New Form With {.Text = Table2D.TableName, .Size = New Size(900, 500)}
        Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = Table2D, .ReadOnly = True, .AllowUserToAddRows = False}
        Form2D.Controls.Add(Grid)
        '列宽在窗体显示、表格有了行之后再按单元格定
        AddHandler Form2D.Shown, Sub() Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Form2D.Show()
    End Sub
End Module
