' Stand-in for the maker's FXPLC library (Access table database): Access can't run here, so the tables are kept in a
' DataSet XML file (with its schema) at the database path. Written only from how src/ calls it.
Imports System.Text.RegularExpressions

Namespace FXPLC.A_04_数据库_Access_DB连接类

    ''' <summary>One table of the database file, read by "SELECT * FROM 表名" and written back whole by H_SaveToDB.</summary>
    Public Class PLC_Access_DB
        Public sql As String
        Public ds As New DataSet
        Public Table_Inside As DataTable
        Public bs As New BindingSource
        Private DB_Path As String
        Private TableName As String

        ''' <summary>UserName only names the caller; the password is kept out of GetConstr_HidePassWord.</summary>
        Public Sub New(ByVal DB_Path As String, ByVal sql As String, ByVal UserName As String, ByVal PassWord As String)
            Dim Found As Match = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+(?:\[([^\]]+)\]|(\w+))\s*;?\s*$", RegexOptions.IgnoreCase)
            If Not Found.Success Then Throw New NotSupportedException("只支持 SELECT * FROM 表名：" & sql)
            Me.DB_Path = DB_Path
            Me.sql = sql
            TableName = Found.Groups(1).Value & Found.Groups(2).Value
            Dim FileSet As DataSet = ReadFile()
            If Not FileSet.Tables.Contains(TableName) Then Throw New ArgumentException("数据库中没有这个表：" & TableName)
            Table_Inside = FileSet.Tables(TableName).Copy
            Table_Inside.AcceptChanges() '读入的行与库中一致：未改动
            ds.Tables.Add(Table_Inside)
            bs.DataSource = Table_Inside
        End Sub

        Public Function GetConstr_HidePassWord() As String
            Return "Data Source=" & DB_Path & ";Password=******"
        End Function

        Public Function GetMaxValue(ByVal ColumnName As String) As Double
            Return FindRows().Max(Function(r) CDbl(r(ColumnName)))
        End Function

        Public Function GetMinValue(ByVal ColumnName As String) As Double
            Return FindRows().Min(Function(r) CDbl(r(ColumnName)))
        End Function

        ''' <summary>The cell of the first row where both columns hold the values; Nothing when there is none.</summary>
        Public Function ReadOneCell(ByVal Name1 As String, ByVal Value1 As Object, ByVal Name2 As String, ByVal Value2 As Object, ByVal ReadName As String) As Object
            Dim Row As DataRow = FindRows(Name1, Value1, Name2, Value2).FirstOrDefault
            Return If(Row Is Nothing, Nothing, Row(ReadName))
        End Function

        Public Function IsCanFindThisRow(ByVal Name1 As String, ByVal Value1 As Object) As Boolean
            Return FindRows(Name1, Value1).Length > 0
        End Function

        Public Function IsCanFindThisRow(ByVal Name1 As String, ByVal Value1 As Object, ByVal Name2 As String, ByVal Value2 As Object) As Boolean
            Return FindRows(Name1, Value1, Name2, Value2).Length > 0
        End Function

        Public Function GetTheFindRow(ByVal Name1 As String, ByVal Value1 As Object) As DataRow
            Return FindRows(Name1, Value1).FirstOrDefault
        End Function

        ''' <summary>Counts is the number of rows where both columns hold the values; Row is the first of them.</summary>
        Public Sub GetTheFindRow(ByVal Name1 As String, ByVal Value1 As Object, ByVal Name2 As String, ByVal Value2 As Object, ByRef Counts As Integer, ByRef Row As DataRow)
            Dim Found As DataRow() = FindRows(Name1, Value1, Name2, Value2)
            Counts = Found.Length
            Row = Found.FirstOrDefault
        End Sub

        ''' <summary>Writes edits, new rows and deletions of the table back to the file; the other tables there stay.</summary>
        Public Sub H_SaveToDB()
            Dim FileSet As DataSet = ReadFile()
            Table_Inside.AcceptChanges()
            If FileSet.Tables.Contains(TableName) Then FileSet.Tables.Remove(TableName)
            FileSet.Tables.Add(Table_Inside.Copy)
            FileSet.WriteXml(DB_Path, XmlWriteMode.WriteSchema)
        End Sub

        Private Function ReadFile() As DataSet
            Dim FileSet As New DataSet
            FileSet.ReadXml(DB_Path, XmlReadMode.ReadSchema)
            Return FileSet
        End Function

        ''' <summary>The rows (not deleted) whose columns hold the values, given as name, value, name, value ...</summary>
        Private Function FindRows(ByVal ParamArray NameValue() As Object) As DataRow()
            Return Table_Inside.Rows.Cast(Of DataRow).Where(
                Function(r) r.RowState <> DataRowState.Deleted AndAlso Enumerable.Range(0, NameValue.Length \ 2).All(
                    Function(i) r(CStr(NameValue(2 * i))).Equals(Convert.ChangeType(NameValue(2 * i + 1), Table_Inside.Columns(CStr(NameValue(2 * i))).DataType)))).ToArray
        End Function

    End Class

End Namespace
