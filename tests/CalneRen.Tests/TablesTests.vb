Imports CalneRen
Imports Cognex.VisionPro
Imports FXPLC.A_04_数据库_Access_DB连接类

Public Class TablesTests

    ''' <summary>Writes the table to a new database file of the PLC_Access_DB stand-in and gives its path.</summary>
    Friend Shared Function TableFile(Table As DataTable) As String
        ' GetTempFileName creates an empty file, which WriteXml then overwrites; the schema is
        ' written too, so the Integer, Double and Boolean column types are kept when the file is
        ' read back.
        Dim DbPath = IO.Path.GetTempFileName(), FileSet As New DataSet
        FileSet.Tables.Add(Table)
        FileSet.WriteXml(DbPath, XmlWriteMode.WriteSchema)
        Return DbPath
    End Function

    ''' <summary>
    ''' 3 x 3 table "补偿表": OK on the grid from (100,50) with steps 5 and 4; NG is OK scaled by NgScale about (1,1),
    ''' with the NG of (3,3) then moved by (Shift33, Shift33).
    ''' </summary>
    Friend Shared Function GridTableFile(NgScale As Double, Optional Shift33 As Double = 0) As String
        Dim Grid As New DataTable("补偿表")
        For Each Name In {"行号", "列号", "X_ok", "Y_ok", "X_NG", "Y_NG"}
            ' The two columns ending in 号 hold the Integer row and column numbers, and the four
            ' coordinate columns are Double.
            Grid.Columns.Add(Name, If(Name.EndsWith("号"), GetType(Integer), GetType(Double)))
        Next
        For R = 1 To 3
            For C = 1 To 3
                ' Only the last node gets the shift, so with Shift33 = 4 the NG of (3,3) becomes
                ' (124,70) and not (120,66).
                Dim S = If(R = 3 And C = 3, Shift33, 0)
                Grid.Rows.Add(R, C, 100 + 5 * (C - 1), 50 + 4 * (R - 1), 100 + NgScale * 5 * (C - 1) + S, 50 + NgScale * 4 * (R - 1) + S)
            Next
        Next
        Return TableFile(Grid)
    End Function

    Private Shared Sub AssertAt(X As Double, Y As Double, P As Coord_T_Coord.Coord_XY)
        ' The 9 is a number of decimal places, so the results must match to 1e-9 and not be
        ' bit-exact.
        Assert.Equal(X, P.X, 9)
        Assert.Equal(Y, P.Y, 9)
    End Sub

    <Fact>
    Public Sub FastTable_MapsGridPointsBothWaysAndCellPointsByTheirCell()
        Dim T As New TableBuChangBiao_Fast(GridTableFile(2), "补偿表", DenChaShuLeiIs.Pram_OK)
        Dim IsEorr As Boolean, EorrString = ""
        ' Every node of the table must map exactly in both directions, because each node is a
        ' corner of the cell that contains it.
        For Each Row As DataRow In T.PtPdbInside.Table_Inside.Rows
            AssertAt(Row("X_ok"), Row("Y_ok"), T.GetOK_FromNG(New Coord_T_Coord.Coord_XY(Row("X_NG"), Row("Y_NG")), IsEorr, EorrString, False))
            AssertAt(Row("X_NG"), Row("Y_NG"), T.GetNG_FromOK(New Coord_T_Coord.Coord_XY(Row("X_ok"), Row("Y_ok")), IsEorr, EorrString, False))
        Next
        ' NG of (3,3) moved by (4,4): cell (1,1) keeps its fit; the centre of cell (2,2) moves by a quarter of that
        T = New TableBuChangBiao_Fast(GridTableFile(2, 4), "补偿表", DenChaShuLeiIs.Pram_OK)
        ' With NgScale 2, NG (104,52) lies in cell (1,1): 104 is 0.4 of the way from 100 to 110,
        ' giving OK 100+0.4·5 = 102, and 52 is 0.25 of the way from 50 to 58, giving OK 50+0.25·4
        ' = 51.
        AssertAt(102, 51, T.GetOK_FromNG(New Coord_T_Coord.Coord_XY(104, 52), IsEorr, EorrString, False))
        ' OK (107.5,56) is the centre of cell (2,2), so it gets the mean of the four NG corners: x
        ' = (110+120+110+124)/4 = 116 and y = (58+58+66+70)/4 = 63.
        AssertAt(116, 63, T.GetNG_FromOK(New Coord_T_Coord.Coord_XY(107.5, 56), IsEorr, EorrString, False))
        Assert.False(IsEorr)
        ' Without the row (3,3), cell (2,2) lacks a corner: both ways flag the point
        Dim Db As New PLC_Access_DB(GridTableFile(2), "SELECT * FROM 补偿表", "", "")
        ' Rows were added row by row, so index 8 is the ninth row, the node (3,3).
        Db.Table_Inside.Rows.RemoveAt(8)
        Answering(Sub() T = New TableBuChangBiao_Fast(Db, DenChaShuLeiIs.Pram_OK))
        ' NG (115,58) lies in the NG span of cell (2,2), which is x 110..120 and y 58..66, and
        ' that cell has now lost its corner.
        Answering(Sub() T.GetOK_FromNG(New Coord_T_Coord.Coord_XY(115, 58), IsEorr, EorrString, False))
        Assert.True(IsEorr)
        ' Clearing the flag shows that GetNG_FromOK sets it by itself and does not just keep the
        ' earlier value.
        IsEorr = False
        Answering(Sub() T.GetNG_FromOK(New Coord_T_Coord.Coord_XY(107.5, 56), IsEorr, EorrString, False))
        Assert.True(IsEorr)
    End Sub

    <Fact>
    Public Sub FastTableForm_SweepFillsTheListAndShowsTheCellFit()
        Dim T As New TableBuChangBiao_Fast(GridTableFile(2), "补偿表", DenChaShuLeiIs.Pram_OK)
        T.ShowTestForm()
        Dim F = Application.OpenForms.OfType(Of FormBuChangBiaoFast).Last()
        F.tbStepX.Text = "5"
        F.tbStepY.Text = "5"
        Answering(Sub() F.btTestNG2OK.PerformClick())
        ' NG X 103..118 by 5, Y 53..63 by 5; the newest on top
        Assert.Equal(12, F.ListBox1.Items.Count)
        Assert.Equal("PoinNG:118,63  →PointOK:109,56.5", F.ListBox1.Items(0))
        Dim Calib = Application.OpenForms.OfType(Of Form_CalibNPToNP).Last()
        ' The fit shown uses four point pairs, one for each corner of the cell.
        Assert.Equal(4, Calib.CogCalibNPointToNPointEditV21.Rows.Count)
        F.tbX.Text = "110"
        F.btOK2NG.PerformClick()
        ' OK X of 110 is the right edge of the grid, and NG scales by 2 about 100, so it maps to
        ' 120; a Y result of 50 is the first grid row.
        Assert.Equal("120,50", F.lbResult.Text)
        Calib.Dispose()
        F.Dispose()
    End Sub

    <Fact>
    Public Sub FastTableForm_OutPut2DHoldsEveryCellAndHidesConversionsOfAnUnevenTable()
        Dim T As TableBuChangBiao_Fast = Nothing
        Answering(Sub() T = New TableBuChangBiao_Fast(GridTableFile(2, 4), "补偿表", DenChaShuLeiIs.Pram_NG))
        Answering(Sub() T.ShowTestForm())
        Dim F = Application.OpenForms.OfType(Of FormBuChangBiaoFast).Last()
        Assert.False(F.pnlConvert.Visible)
        F.btOutPut2D.PerformClick()
        Dim Form2D = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Text = "二维补偿表")
        Dim Grid2D = DirectCast(Form2D.Controls(0), DataGridView), Table2D As DataTable = Grid2D.DataSource
        ' Pending messages are handled before the column widths are read.
        Application.DoEvents()
        Assert.All(Grid2D.Columns.Cast(Of DataGridViewColumn).Skip(1), Sub(c) Assert.True(c.Width > TextRenderer.MeasureText("OK(105,54)  NG(110,58)", Grid2D.Font).Width, c.Width & " px"))
        ' There are three grid rows, plus a first column that the width check skips and one column
        ' for each grid column.
        Assert.Equal({3, 4}, {Table2D.Rows.Count, Table2D.Columns.Count})
        Assert.All(Table2D.Rows.Cast(Of DataRow), Sub(r) Assert.DoesNotContain(DBNull.Value, r.ItemArray))
        Assert.Equal("OK(105,54)  NG(110,58)", Table2D.Rows(1)("列2"))
        ' Row index 2, column 列3 is the shifted node (3,3), so its NG shows (124,70).
        Assert.Equal("OK(110,58)  NG(124,70)", Table2D.Rows(2)("列3"))
        Form2D.Dispose()
        F.Dispose()
    End Sub

    <Fact>
    Public Sub TiaoPianWei_WritesOffsetToSelectedRowsAndSavesIt()
        Dim Offsets As New DataTable("偏移表")
        For Each Name In {"idx", "dx", "dy", "Angle", "检测重贴", "永久不贴"}
            ' 检测重贴 and 永久不贴 are four characters long, so they become Boolean; idx is Integer, and
            ' dx, dy and Angle are Double.
            Offsets.Columns.Add(Name, If(Name = "idx", GetType(Integer), If(Name.Length = 4, GetType(Boolean), GetType(Double))))
        Next
        For Idx = 1 To 4
            Offsets.Rows.Add(Idx, 0.5, 0, 0, False, False)
        Next
        Dim DbPath = TableFile(Offsets)
        Using F As New Form, Grid As New DataGridView, GridLinShi As New DataGridView
            F.Controls.AddRange({Grid, GridLinShi})
            F.Show()
            Dim W As New RepairCoordOffset.TiaoPianWeiClass
            W.SetNewPram(New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", ""), Grid, GridLinShi, Nothing, False)
            W.ReadRepairCoordFromDB_JustUseChangProNO_Inition(4, "")
            W.SelectRows(RepairCoordOffset.SelectRowsType._2_2)
            W.WriteOffset_X(0.25)
            W.SetCheckRePaste()
            W.SetCheckNoPaste_LinShi()
            W.RepairCoord_H_SaveToDB()
            ' The 0.25 written is added to the stored 0.5, which gives 0.75.
            Assert.Equal(0.75, W.RePairCoordResult(4).OffsetValue.X)
            Assert.True(W.RePairCoordResult(4).IsSetNotPaste_LinShi)
            Assert.True(W.ReadRepairCoordFromDB_JustUseChangProNO_Inition(3, ""))
            ' Reading again for 3 rows fills both grids with 3 rows each.
            Assert.Equal({3, 3}, {Grid.Rows.Count, GridLinShi.Rows.Count})
        End Using
        Dim Saved As New PLC_Access_DB(DbPath, "SELECT * FROM 偏移表", "", "")
        Dim SavedRows = Saved.Table_Inside.Rows.Cast(Of DataRow).OrderBy(Function(r) r("idx"))
        ' In the saved file only the selected second row holds the changed dx and the re-paste
        ' mark.
        Assert.Equal({0.5, 0.75, 0.5}, SavedRows.Select(Function(r) CDbl(r("dx"))))
        Assert.Equal({False, True, False}, SavedRows.Select(Function(r) CBool(r("检测重贴"))))
        IO.File.Delete(DbPath)
    End Sub

    <Theory>
    <InlineData(False, False, False)>
    <InlineData(True, True, True)>
    Public Sub RepairCoordTemp_GivesTheStepsAsOffsetAndHidesItsPanel(SwapXY As Boolean, InvertX As Boolean, InvertA As Boolean)
        Using F As New Form, Disp As New CogRecordDisplay
            F.Controls.Add(Disp)
            Dim R As New WeiTiaoModule.RepairCoordTemp(Disp, F, New Point(0, 0), 2, SwapXY, InvertX, False, InvertA)
            F.Show()
            R.SelectRectangle()
            R.SetSoureCoord()
            Dim Panel = R.FormOffsetControl_Object
            ' The rectangle found under this name is marked as selected before the panel buttons
            ' are pressed.
            Disp.InteractiveGraphics(Disp.InteractiveGraphics.FindItem("PositionRectangle", Display.CogDisplayZOrderConstants.Back)).Selected = True
            Panel.rb100.Checked = True
            Panel.btUp.PerformClick()
            Panel.bt_DRL.PerformClick()
            Dim X, Y, A As Double
            R.GetRectangleEorrCoord(X, Y, A)
            ' Both data rows expect the same (0,1,1), so the swap and invert settings passed here
            ' do not change the result of these two steps.
            Assert.Equal({0.0, 1.0, 1.0}, {X, Y, A})
            Panel.btHide.PerformClick()
            Assert.False(Panel.Visible)
        End Using
    End Sub

End Class
