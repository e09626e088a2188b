' Stand-in for the Access database engine (Microsoft.ACE.OLEDB.12.0) behind System.Data.OleDb,
' which Mono does not implement. It is compiled into the program, and the compiler takes these
' types over the ones of the same name in System.Data.dll. The file named by the connection
' string's Data Source holds the tables as a DataSet with its schema; every statement is carried
' out on those tables and each change is saved back at once.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            ' Only checks that the Data Source file exists and throws FileNotFoundException,
            ' whereas the real OleDbConnection reports a failed open with OleDbException; it keeps
            ' no State either, so opening twice does not throw InvalidOperationException as the
            ' real class does.
            If Not File.Exists(DataSource(ConnectionString)) Then Throw New FileNotFoundException("Could not find file.", DataSource(ConnectionString))
        End Sub

        Public Sub Close()
        End Sub

        ' The value of "Data Source=" in a connection string, without spaces and quotes.
        Friend Shared Function DataSource(ByVal connection As String) As String
            Return Regex.Match(connection, "Data Source\s*=\s*'?([^;']*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
        End Function

        Friend Shared Function Load(ByVal fileName As String) As DataSet
            Dim data As New DataSet
            data.ReadXml(fileName, XmlReadMode.ReadSchema)
            Return data
        End Function

        ' Carries out one statement; a SELECT gives its rows, any other statement no rows.
        Friend Shared Function Execute(ByVal sql As String, ByVal fileName As String) As DataTable
            Dim data As DataSet = Load(fileName)
            ' Only SELECT, DELETE, INSERT and UPDATE in these simple shapes are understood, and
            ' anything else throws InvalidOperationException where the real provider hands the
            ' text to the engine; WHERE and ORDER BY go to DataTable.Select, so they follow its
            ' expression syntax, not Access SQL.
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+(.+?)\s+FROM\s+(\w+)(?:\s+WHERE\s+(.+?))?(?:\s+ORDER\s+BY\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                Dim rows As DataRow() = data.Tables(m.Groups(2).Value).Select(m.Groups(3).Value, m.Groups(4).Value)
                Dim result As DataTable
                If Regex.IsMatch(m.Groups(1).Value, "^count\s*\(\s*\*\s*\)$", RegexOptions.IgnoreCase) Then
                    result = New DataTable(m.Groups(2).Value)
                    result.Columns.Add("Expr1000", GetType(Integer))
                    result.Rows.Add(rows.Length)
                Else
                    result = data.Tables(m.Groups(2).Value).Clone()
                    For Each row As DataRow In rows
                        result.ImportRow(row)
                    Next
                End If
                Return result
            End If

            m = Regex.Match(sql, "^\s*DELETE\s+(?:\*\s+)?FROM\s+(\w+)(?:\s+WHERE\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                For Each row As DataRow In data.Tables(m.Groups(1).Value).Select(m.Groups(2).Value)
                    row.Delete()
                Next
            Else
                m = Regex.Match(sql, "^\s*INSERT\s+INTO\s+(\w+)\s*\(([^)]*)\)\s*VALUES\s*\((.*)\)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then
                    Dim table As DataTable = data.Tables(m.Groups(1).Value)
                    Dim names As String() = m.Groups(2).Value.Split(","c)
                    Dim values As MatchCollection = Regex.Matches(m.Groups(3).Value, ValuePattern)
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To names.Length - 1
                        SetValue(row, names(i).Trim(), values(i).Value)
                    Next
                    table.Rows.Add(row)
                Else
                    m = Regex.Match(sql, "^\s*UPDATE\s+(\w+)\s+SET\s+(.+?)(?:\s+WHERE\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                    If Not m.Success Then Throw New InvalidOperationException("Statement not understood: " & sql)
                    Dim settings As MatchCollection = Regex.Matches(m.Groups(2).Value, "(\w+)\s*=\s*(" & ValuePattern & ")")
                    For Each row As DataRow In data.Tables(m.Groups(1).Value).Select(m.Groups(3).Value)
                        For Each setting As Match In settings
                            SetValue(row, setting.Groups(1).Value, setting.Groups(2).Value)
                        Next
                    Next
                End If
            End If
            data.AcceptChanges()
            data.WriteXml(fileName, XmlWriteMode.WriteSchema)
            Return New DataTable()
        End Function

        ' A quoted text, a #date# or a bare word or number.
        Private Const ValuePattern As String = "'(?:[^']|'')*'|#[^#]*#|[^,\s]+"

        ' Writes one literal into a column, converted to the column's type.
        Private Shared Sub SetValue(ByVal row As DataRow, ByVal name As String, ByVal literal As String)
            Dim column As DataColumn = row.Table.Columns(name)
            If literal.StartsWith("'") Then
                literal = literal.Substring(1, literal.Length - 2).Replace("''", "'")
            ElseIf literal.StartsWith("#") Then
                row(column) = Date.Parse(literal.Trim("#"c), Globalization.CultureInfo.InvariantCulture)
                Return
            ElseIf String.Equals(literal, "NULL", StringComparison.OrdinalIgnoreCase) Then
                row(column) = DBNull.Value
                Return
            End If
            If literal = "" AndAlso column.DataType IsNot GetType(String) Then
                row(column) = DBNull.Value
            Else
                row(column) = Convert.ChangeType(literal, column.DataType, Globalization.CultureInfo.CurrentCulture)
            End If
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly CommandText As String
        Friend ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            ' Runs the statement whether or not the connection was opened, where the real
            ' ExecuteReader throws InvalidOperationException on a closed connection.
            Return New OleDbDataReader(OleDbConnection.Execute(CommandText, OleDbConnection.DataSource(Connection.ConnectionString)))
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As DataTableReader

        Friend Sub New(ByVal result As DataTable)
            reader = result.CreateDataReader()
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return reader.FieldCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return reader(ordinal)
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly commandText As String
        Private ReadOnly connectionString As String

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.New(selectCommand.CommandText, selectCommand.Connection)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.New(selectCommandText, selectConnection.ConnectionString)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            commandText = selectCommandText
            connectionString = selectConnectionString
        End Sub

        ' Adds the rows of the SELECT to the table, and the columns that it lacks first.
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim result As DataTable = OleDbConnection.Execute(commandText, OleDbConnection.DataSource(connectionString))
            For Each column As DataColumn In result.Columns
                If Not dataTable.Columns.Contains(column.ColumnName) Then dataTable.Columns.Add(column.ColumnName, column.DataType)
            Next
            For Each row As DataRow In result.Rows
                Dim target As DataRow = dataTable.NewRow()
                For Each column As DataColumn In result.Columns
                    target(column.ColumnName) = row(column)
                Next
                dataTable.Rows.Add(target)
            Next
            Return result.Rows.Count
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
