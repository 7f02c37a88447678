Imports FXPLC.A_04_数据库_Access_DB连接类

Public Class FxplcTests

    Private Const TableName As String = "补偿表"

    ''' <summary>The grid table round trip through PLC_Access_DB's file: deletions, new rows and edits each reach IsDbOK.</summary>
    <Fact>
    Public Sub AccessDb_GridTableRoundTrip_IsDbOK()
        Dim DbPath As String = IO.Path.GetTempFileName()
        Try
            Dim Grid As New DataTable(TableName)
            For Each Name As String In {"行号", "列号", "X_ok", "Y_ok", "X_NG", "Y_NG"}
                Grid.Columns.Add(Name, If(Name.EndsWith("号"), GetType(Integer), GetType(Double)))
            Next
            For R As Integer = 1 To 3
                For C As Integer = 1 To 3
                    Grid.Rows.Add(R, C, 100 + 5 * (C - 1), 50 + 4 * (R - 1), 100 + 5 * (C - 1), 50 + 4 * (R - 1))
                Next
            Next
            Dim FileSet As New DataSet
            FileSet.Tables.Add(Grid)
            FileSet.WriteXml(DbPath, XmlWriteMode.WriteSchema)
            Assert.True(IsDbOK(DbPath))

            Dim Db As New PLC_Access_DB(DbPath, "SELECT * FROM " & TableName, "TableBuChangBiao_Fast", "")
            Dim Counts As Integer, Cell As DataRow = Nothing
            Db.GetTheFindRow("行号", 2, "列号", 3, Counts, Cell)
            Cell.Delete()
            Db.H_SaveToDB()
            Assert.False(IsDbOK(DbPath))

            Dim Tr As DataRow = Db.ds.Tables(0).NewRow()
            Tr.ItemArray = {2, 3, 0, 54, 110, 54}
            Db.ds.Tables(0).Rows.InsertAt(Tr, Db.ds.Tables(0).Rows.Count)
            Db.H_SaveToDB()
            Assert.False(IsDbOK(DbPath))

            Db.GetTheFindRow("X_ok", 0)("X_ok") = 110
            Db.H_SaveToDB()
            Assert.True(IsDbOK(DbPath))
        Finally
            IO.File.Delete(DbPath)
        End Try
    End Sub

    ''' <summary>TiaoPianWeiClass's start-up brings the offset table in the file to idx 1..n: rows above n go, missing ones come in.</summary>
    <Fact>
    Public Sub TiaoPianWei_Inition_TrimsAndFillsTheTableFile()
        Dim DbPath As String = IO.Path.GetTempFileName()
        Try
            Dim Offsets As New DataTable("偏移表")
            Offsets.Columns.Add("idx", GetType(Integer))
            For Each Name As String In {"dx", "dy", "Angle"}
                Offsets.Columns.Add(Name, GetType(Double))
            Next
            Offsets.Columns.Add("检测重贴", GetType(Boolean))
            Offsets.Columns.Add("永久不贴", GetType(Boolean))
            For Each Idx As Integer In {1, 2, 5}
                Offsets.Rows.Add(Idx, 0.5 * Idx, 0, 0, False, Idx = 2)
            Next
            Dim FileSet As New DataSet
            FileSet.Tables.Add(Offsets)
            FileSet.WriteXml(DbPath, XmlWriteMode.WriteSchema)

            Using F As New Form, Grid As New DataGridView, GridLinShi As New DataGridView
                F.Controls.AddRange({Grid, GridLinShi})
                F.Show()
                Dim TiaoPianWei As New RepairCoordOffset.TiaoPianWeiClass
                TiaoPianWei.SetNewPram(New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", ""), Grid, GridLinShi, Nothing, False)
                Dim EorrOut As String = ""
                Assert.True(TiaoPianWei.ReadRepairCoordFromDB_JustUseChangProNO_Inition(3, EorrOut), EorrOut)
                Assert.Equal(1.0, TiaoPianWei.RePairCoordResult(2).OffsetValue.X)
                Assert.True(TiaoPianWei.RePairCoordResult(2).IsSetNotPaste)
            End Using
            Dim Saved As New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", "")
            Assert.Equal({1, 2, 3}, Saved.Table_Inside.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("idx"))).OrderBy(Function(i) i))
        Finally
            IO.File.Delete(DbPath)
        End Try
    End Sub

    ''' <summary>TableBuChangBiao_Fast's opening of the table and IsDbOK (grid walk and row pass on X_ok), with its calls;
    ''' to become New TableBuChangBiao_Fast(DbPath, TableName, DenChaShuLeiIs.Pram_OK).IsDbOK once that file builds.</summary>
    Private Function IsDbOK(DbPath As String) As Boolean
        Dim Db As New PLC_Access_DB(DbPath, "SELECT * FROM " & TableName, "TableBuChangBiao_Fast", "")
        Dim RowNumMax As Double = Db.GetMaxValue("行号"), LeiNumMax As Double = Db.GetMaxValue("列号")
        Dim StepX As Double = Db.ReadOneCell("行号", 2, "列号", 2, "X_ok") - Db.ReadOneCell("行号", 1, "列号", 1, "X_ok")
        Dim Walk As New FXPLC.Get2DPoint(CInt(RowNumMax), CInt(LeiNumMax))
        Do Until Walk.IsFinish
            Dim Pcs As Point = Walk.GetCurrentPcs_GetPcsBeforeAdd
            If Not Db.IsCanFindThisRow("行号", Pcs.X, "列号", Pcs.Y) Then Return False
            Walk.AddOne_GetPcsBeforeAdd()
        Loop
        Dim Counts As Integer, First As DataRow = Db.Table_Inside.NewRow, Other As DataRow = Db.Table_Inside.NewRow
        For R As Integer = 1 To RowNumMax
            Db.GetTheFindRow("行号", R, "列号", "1", Counts, First)
            For C As Integer = 2 To LeiNumMax
                Db.GetTheFindRow("行号", R, "列号", C, Counts, Other)
                If Counts <> 1 OrElse First("X_ok") + (C - 1) * StepX <> Other("X_ok") Then Return False
            Next
        Next
        Return True
    End Function

End Class
