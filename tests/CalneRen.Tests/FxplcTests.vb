Imports FXPLC.A_04_数据库_Access_DB连接类

Public Class FxplcTests

    ''' <summary>
    ''' The same table name serves the select query and the IsDbOK check.
    ''' </summary>
    Private Const TableName As String = "补偿表"

    ''' <summary>The grid table round trip through PLC_Access_DB's file: deletions, new rows and edits each reach IsDbOK.</summary>
    <Fact>
    Public Sub AccessDb_GridTableRoundTrip_IsDbOK()
        Dim DbPath As String = TablesTests.GridTableFile(1)
        Try
            Assert.True(IsDbOK(DbPath))

            Dim Db As New PLC_Access_DB(DbPath, "SELECT * FROM " & TableName, "TableBuChangBiao_Fast", "")
            Dim Counts As Integer, Cell As DataRow = Nothing
            ' Finds the row whose two key columns are 2 and 3; Counts receives the number of
            ' matches and Cell the row itself.
            Db.GetTheFindRow("行号", 2, "列号", 3, Counts, Cell)
            Cell.Delete()
            Db.H_SaveToDB()
            ' Removing that row and saving is enough to make the check fail.
            Assert.False(IsDbOK(DbPath))

            Dim Tr As DataRow = Db.ds.Tables(0).NewRow()
            Tr.ItemArray = {2, 3, 0, 54, 110, 54}
            Db.ds.Tables(0).Rows.InsertAt(Tr, Db.ds.Tables(0).Rows.Count)
            Db.H_SaveToDB()
            ' Adding a row back with the same keys does not yet pass the check; only after the row
            ' holding X_ok 0 is set to 110 below does it pass again.
            Assert.False(IsDbOK(DbPath))

            Db.GetTheFindRow("X_ok", 0)("X_ok") = 110
            Db.H_SaveToDB()
            Assert.True(IsDbOK(DbPath))
        Finally
            ' The grid table file is removed even when an assert fails.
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
                ' dx is 0.5 × idx, giving 0.5, 1.0 and 2.5; the last flag column is True only for
                ' idx 2, and idx 3 and 4 are missing.
                Offsets.Rows.Add(Idx, 0.5 * Idx, 0, 0, False, Idx = 2)
            Next
            Dim FileSet As New DataSet
            FileSet.Tables.Add(Offsets)
            FileSet.WriteXml(DbPath, XmlWriteMode.WriteSchema)

            ' The form is shown so both grids have live windows before TiaoPianWeiClass binds to
            ' them.
            Using F As New Form, Grid As New DataGridView, GridLinShi As New DataGridView
                F.Controls.AddRange({Grid, GridLinShi})
                F.Show()
                Dim TiaoPianWei As New RepairCoordOffset.TiaoPianWeiClass
                TiaoPianWei.SetNewPram(New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", ""), Grid, GridLinShi, Nothing, False)
                Dim EorrOut As String = ""
                ' With n = 3 the table must end up with idx 1 to 3: idx 5 goes and idx 3 is added.
                Assert.True(TiaoPianWei.ReadRepairCoordFromDB_JustUseChangProNO_Inition(3, EorrOut), EorrOut)
                ' Entry 2 carries idx 2's values: dx 0.5 × 2 = 1.0 and the set flag.
                Assert.Equal(1.0, TiaoPianWei.RePairCoordResult(2).OffsetValue.X)
                Assert.True(TiaoPianWei.RePairCoordResult(2).IsSetNotPaste)
            End Using
            ' Reopening the file shows the trim and fill were saved, not just held in memory;
            ' OrderBy makes the check independent of row order.
            Dim Saved As New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", "")
            Assert.Equal({1, 2, 3}, Saved.Table_Inside.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("idx"))).OrderBy(Function(i) i))
        Finally
            IO.File.Delete(DbPath)
        End Try
    End Sub

    Private Function IsDbOK(DbPath As String) As Boolean
        Dim Ok As Boolean
        ' The check object is created and queried inside Answering, so whatever it raises while
        ' opening the file is handled there.
        Answering(Sub() Ok = New TableBuChangBiao_Fast(DbPath, TableName, DenChaShuLeiIs.Pram_OK).IsDbOK())
        Return Ok
    End Function

End Class
