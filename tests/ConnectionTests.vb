''' <summary>
''' Checks that each CreateConnectionString overload leaves ConnectionInfo as expected: integrated
''' security, a user id with password, or a whole string kept unchanged. The last call still names
''' the fixture's folder and catalog, so later tests in the collection reach the same database.
''' </summary>
<Collection("Database")>
Public Class ConnectionTests
    ''' <summary>
    ''' Each overload gets the fixture's folder and database, so providers read later still reach it.
    ''' </summary>
    <Fact>
    Public Sub CreateConnectionStringSetsConnectionInfo()
        DataController.CreateConnectionString(Database.Folder, Database.Catalog)
        Assert.Equal("Data Source=" & Database.Folder & ";Initial Catalog=Conversion;Integrated Security=True;MultipleActiveResultSets=True", DataController.ConnectionInfo)

        DataController.CreateConnectionString(Database.Folder, Database.Catalog, "clerk", "secret")
        ' With a user and password, the expected text has a space after the semicolon before
        ' Password.
        Assert.Equal("Data Source=" & Database.Folder & ";Initial Catalog=Conversion;User Id=clerk; Password=secret;MultipleActiveResultSets=True", DataController.ConnectionInfo)

        Dim complete As String = "Data Source=" & Database.Folder & ";Initial Catalog=Conversion"
        DataController.CreateConnectionString(complete)
        Assert.Equal(complete, DataController.ConnectionInfo)
    End Sub
End Class
