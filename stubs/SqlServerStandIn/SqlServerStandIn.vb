' A stand-in for SQL Server, which cannot be had on these machines. Registered under
' "System.Data.SqlClient", it takes the connections of ConversionStorage's ADataHelper and hands
' the work to SQLite (Microsoft.Data.Sqlite), doing what SQL Server does for the SQL this project
' sends. It serves the tests and the example; it is not part of the library.
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public NotInheritable Class SqlServerFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New SqlServerFactory()

    Public Overrides Function CreateConnection() As DbConnection
        Return New SqlServerConnection()
    End Function
End Class

''' <summary>
''' "Data Source={server};Initial Catalog={database};…" opens the file {database}.db in the folder
''' {server}; the other keys (security, user, password, MARS) are ignored.
''' </summary>
Friend Class SqlServerConnection
    Inherits SqliteConnection

    Public Overrides Property ConnectionString As String
        Get
            Return MyBase.ConnectionString
        End Get
        Set(value As String)
            Dim given As New DbConnectionStringBuilder() With {.ConnectionString = value}
            If given.ContainsKey("Initial Catalog") Then
                value = New SqliteConnectionStringBuilder() With {.DataSource = Path.Combine(given("Data Source"), given("Initial Catalog") & ".db")}.ToString()
            End If
            MyBase.ConnectionString = value
        End Set
    End Property

    Public Overrides Function CreateCommand() As SqliteCommand
        Return New SqlServerCommand() With {.Connection = Me}
    End Function
End Class

Friend Class SqlServerCommand
    Inherits SqliteCommand

    ' String literals are kept as they are; the other matches are T-SQL that SQLite reads otherwise.
    Private Shared ReadOnly TSql As New Regex("'(?:[^']|'')*'|@\w+|\bSCOPE_IDENTITY\(\)|\bINT\s+IDENTITY\s*\([^)]*\)\s+PRIMARY\s+KEY|\bLimit\b", RegexOptions.IgnoreCase)

    Public Overrides Property CommandText As String
        Get
            Return MyBase.CommandText
        End Get
        Set(value As String)
            MyBase.CommandText = TSql.Replace(If(value, ""), AddressOf ToSqlite)
        End Set
    End Property

    Private Shared Function ToSqlite(token As Match) As String
        Dim text As String = token.Value.ToUpperInvariant()
        If text.StartsWith("'") Then Return token.Value
        ' Parameter names match without case, as under SQL Server's default collation.
        If text.StartsWith("@") Then Return text
        If text = "SCOPE_IDENTITY()" Then Return "last_insert_rowid()"
        If text = "LIMIT" Then Return """Limit"""
        Return "INTEGER PRIMARY KEY AUTOINCREMENT"
    End Function

    Public Overrides Function CreateParameter() As SqliteParameter
        Return New SqlServerParameter()
    End Function

    ''' <summary>
    ''' Values come back typed as SQL Server types them, by the column's declared type.
    ''' </summary>
    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Dim table As New DataTable()
        Using reader As SqliteDataReader = ExecuteReader(behavior)
            For i As Integer = 0 To reader.FieldCount - 1
                table.Columns.Add(reader.GetName(i), ClrType(reader.GetDataTypeName(i)))
            Next
            While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                reader.GetValues(values)
                table.Rows.Add(values)
            End While
        End Using
        Return table.CreateDataReader()
    End Function

    Private Shared Function ClrType(declared As String) As Type
        Select Case declared.ToUpperInvariant()
            Case "BIT" : Return GetType(Boolean)
            Case "INT", "INTEGER" : Return GetType(Integer)
            Case "BIGINT" : Return GetType(Long)
            Case "DATETIME" : Return GetType(Date)
            Case "MONEY" : Return GetType(Decimal)
            Case Else : Return GetType(Object)
        End Select
    End Function
End Class

Friend Class SqlServerParameter
    Inherits SqliteParameter

    Public Overrides Property ParameterName As String
        Get
            Return MyBase.ParameterName
        End Get
        Set(value As String)
            MyBase.ParameterName = value?.ToUpperInvariant()
        End Set
    End Property

    ''' <summary>
    ''' A System.Data.SqlTypes value goes on as its plain value, and its Null as DBNull.
    ''' </summary>
    Public Overrides Property Value As Object
        Get
            Return MyBase.Value
        End Get
        Set(value As Object)
            If TypeOf value Is INullable Then value = If(DirectCast(value, INullable).IsNull, DBNull.Value, value.Value)
            MyBase.Value = value
        End Set
    End Property
End Class
