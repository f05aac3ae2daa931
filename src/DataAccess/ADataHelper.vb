Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Reflection

Namespace DataAccess
    ''' <summary>
    ''' Base of every provider. Each call opens its own connection from the factory registered for
    ''' the provider type, runs one command and closes the connection again.
    ''' </summary>
    Public MustInherit Class ADataHelper
        Private ReadOnly _connectionString As String
        Private ReadOnly _providerName As String

        Public Sub New(ByVal connectionString As String, ByVal providerType As ProviderType)
            _connectionString = connectionString
            _providerName = If(providerType = ProviderType.OleDb, "System.Data.OleDb", "System.Data.SqlClient")
        End Sub

        ''' <summary>
        ''' Runs the INSERT and returns the identity of the new row, or T's default when the table
        ''' has none.
        ''' </summary>
        Protected Function Insert(Of T)(ByVal sql As String, ByVal parameters As List(Of IDbDataParameter)) As T
            Dim id As Object = Execute(sql & "; SELECT SCOPE_IDENTITY()", parameters, Function(command) command.ExecuteScalar())
            If id Is Nothing OrElse IsDBNull(id) Then Return Nothing
            Return CType(Convert.ChangeType(id, GetType(T)), T)
        End Function

        Protected Sub Update(ByVal sql As String, ByVal parameters As List(Of IDbDataParameter))
            Execute(sql, parameters, Function(command) command.ExecuteNonQuery())
        End Sub

        ''' <summary>
        ''' Hands the first row to creator and returns what it built, or Nothing when no row
        ''' matches.
        ''' </summary>
        Protected Function GetSingleItemQuery(Of T)(ByVal sql As String, ByVal creator As Func(Of IDataReader, Object)) As T
            Return Execute(sql, Nothing, Function(command As IDbCommand) As T
                                             Using reader As IDataReader = command.ExecuteReader()
                                                 If reader.Read() Then Return CType(creator(reader), T)
                                                 Return Nothing
                                             End Using
                                         End Function)
        End Function

        ''' <summary>
        ''' Fills a new T from the first row: each column sets the writable property of the same
        ''' name, compared without case. NULL columns and columns with no such property are skipped.
        ''' </summary>
        Protected Function GetSingleItemQuery(Of T As New)(ByVal sql As String) As T
            Return GetSingleItemQuery(Of T)(sql, Function(reader As IDataReader)
                                                     Dim item As New T
                                                     For i As Integer = 0 To reader.FieldCount - 1
                                                         Dim prop As PropertyInfo = GetType(T).GetProperty(reader.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                                                         If prop IsNot Nothing AndAlso prop.CanWrite AndAlso Not reader.IsDBNull(i) Then
                                                             prop.SetValue(item, Convert.ChangeType(reader.GetValue(i), If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)))
                                                         End If
                                                     Next
                                                     Return item
                                                 End Function)
        End Function

        Private Function Execute(Of TResult)(ByVal sql As String, ByVal parameters As List(Of IDbDataParameter), ByVal run As Func(Of IDbCommand, TResult)) As TResult
            If Not DbProviderFactories.GetProviderInvariantNames().Contains("System.Data.SqlClient") Then
                DbProviderFactories.RegisterFactory("System.Data.SqlClient", SqlClientFactory.Instance)
            End If
            Using connection As IDbConnection = DbProviderFactories.GetFactory(_providerName).CreateConnection()
                connection.ConnectionString = _connectionString
                connection.Open()
                Using command As IDbCommand = connection.CreateCommand()
                    command.CommandText = sql
                    For Each source As IDbDataParameter In If(parameters, New List(Of IDbDataParameter))
                        Dim target As IDbDataParameter = command.CreateParameter()
                        target.ParameterName = source.ParameterName
                        target.Value = source.Value
                        If source.DbType <> DbType.Object Then target.DbType = source.DbType
                        command.Parameters.Add(target)
                    Next
                    Return run(command)
                End Using
            End Using
        End Function
    End Class
End Namespace
