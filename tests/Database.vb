Imports System.Data.Common
Imports System.IO
Imports SqlServerStandIn

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of Database)
End Class

''' <summary>
''' The tests' one database. Built once, before any test of the collection runs: the stand-in is
''' registered as System.Data.SqlClient, a new database is made from Schema.sql, and the connection is
''' set before any provider is read.
''' </summary>
Public Class Database
    Public Shared ReadOnly Folder As String = Directory.CreateTempSubdirectory("ConversionStorage.Tests").FullName
    Public Const Catalog As String = "Conversion"
    Private Shared _key As Integer = 1000

    Public Sub New()
        DbProviderFactories.RegisterFactory("System.Data.SqlClient", SqlServerFactory.Instance)
        DataController.CreateConnectionString(Folder, Catalog)
        Rows(File.ReadAllText("Schema.sql"))
    End Sub

    ''' <summary>
    ''' A key that no other test uses.
    ''' </summary>
    Public Shared Function NextKey() As Integer
        _key += 1
        Return _key
    End Function

    ''' <summary>
    ''' Runs a plain statement through the stand-in and returns the rows it gives.
    ''' </summary>
    Public Shared Function Rows(sql As String) As DataRowCollection
        Using connection As DbConnection = SqlServerFactory.Instance.CreateConnection()
            connection.ConnectionString = "Data Source=" & Folder & ";Initial Catalog=" & Catalog
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                Dim table As New DataTable()
                table.Load(command.ExecuteReader())
                Return table.Rows
            End Using
        End Using
    End Function
End Class
