' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement and for
' which no Jet engine exists on Linux. It is compiled into LPGUI under the framework's namespace,
' so MySQLFunctions uses it unchanged, holds only the members that MySQLFunctions calls (and those
' DbDataReader requires), and hands the work on to SQLite through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Sqlite = New SqliteConnection(connectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Me.CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' Jet joins strings with &amp;, which SQLite reads as a bitwise AND, so outside string
        ''' literals it becomes ||.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As New Text.StringBuilder
            Dim inLiteral As Boolean = False
            For Each c As Char In CommandText
                ' A quote flips the literal state, so a doubled quote inside a literal ('') flips
                ' it twice and the literal goes on; the real OleDbCommand passes its text to Jet
                ' unchanged, with no such rewriting.
                If c = "'"c Then inLiteral = Not inLiteral
                If c = "&"c And Not inLiteral Then
                    sql.Append("||")
                Else
                    sql.Append(c)
                End If
            Next
            Return New SqliteCommand(sql.ToString, Connection.Sqlite)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' The rows are read at once, so that no SQLite command stays open after the call. They
        ''' are read through an adapter, which, like Jet's reader, reports no key columns: with a
        ''' key, DataTable.Load would merge rows that share it.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Dim table As New DataTable
            ' Fill opens a closed connection and closes it again, so this ExecuteReader also works
            ' on a connection that was never opened, where the real OleDbCommand.ExecuteReader
            ' throws InvalidOperationException.
            Call New OleDbDataAdapter(Me).Fill(table)
            Return New OleDbDataReader(table.CreateDataReader())
        End Function

        ' Each call disposes the SQLite objects it made, so nothing is left to free here.
        Public Sub Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        ' SqliteDataAdapter opens and closes a closed connection itself, as ADO.NET's adapters do.
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using command As SqliteCommand = SelectCommand.ToSqlite(), adapter As New SqliteDataAdapter(command)
                Return adapter.Fill(dataTable)
            End Using
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Using command As SqliteCommand = SelectCommand.ToSqlite(), adapter As New SqliteDataAdapter(command)
                Return adapter.Fill(dataSet)
            End Using
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Using command As SqliteCommand = SelectCommand.ToSqlite(), adapter As New SqliteDataAdapter(command)
                Return adapter.Fill(dataSet, srcTable)
            End Using
        End Function
    End Class

    ''' <summary>
    ''' DataTable.Load takes a DbDataReader; this one reads the rows that ExecuteReader fetched.
    ''' </summary>
    Public Class OleDbDataReader
        Inherits Common.DbDataReader
        Private ReadOnly rows As DataTableReader

        Friend Sub New(ByVal rows As DataTableReader)
            Me.rows = rows
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return rows.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return rows.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return rows.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return rows.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                ' DataTableReader always reports 0 here, while the real OleDbDataReader reports -1
                ' after a SELECT.
                Return rows.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return rows(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return rows(name)
            End Get
        End Property
        Public Overrides Sub Close()
            rows.Close()
        End Sub
        Public Overrides Function Read() As Boolean
            Return rows.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return rows.NextResult()
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return rows.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return rows.GetEnumerator()
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return rows.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return rows.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return rows.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return rows.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return rows.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return rows.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return rows.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return rows.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return rows.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return rows.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return rows.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return rows.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return rows.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return rows.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return rows.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return rows.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return rows.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return rows.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return rows.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return rows.GetInt64(ordinal)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return rows.GetString(ordinal)
        End Function
    End Class

End Namespace
