Imports System.Data.Common
Imports System.IO
Imports ConversionStorage
Imports ConversionStorage.Domain
Imports SqlServerStandIn

''' <summary>
''' Does the host's part (the stand-in for SQL Server and a new database from Schema.sql), then
''' stores and reads back records through DataController as a conversion program does.
''' </summary>
Module Program
    Sub Main()
        DbProviderFactories.RegisterFactory("System.Data.SqlClient", SqlServerFactory.Instance)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ConversionStorage.Example")
        Directory.CreateDirectory(folder)
        ' Deleting the old file gives each run an empty database; File.Delete does nothing when
        ' the file is absent.
        File.Delete(Path.Combine(folder, "Conversion.db"))
        DataController.CreateConnectionString(folder, "Conversion")
        Using connection As DbConnection = SqlServerFactory.Instance.CreateConnection()
            connection.ConnectionString = DataController.ConnectionInfo
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "Schema.sql"))
                command.ExecuteNonQuery()
            End Using
        End Using

        DataController.Instruments.StoreInstrument(New Instrument With {.Name = "Warranty Deed", .Code = "WD", .Party1 = "Grantor", .Party2 = "Grantee", .IsDocumentType = True})
        DataController.Documents.StoreDocument(New Document With {.DocNumber = "2024-000123", .DepartmentID = 1, .RecordDateTime = New Date(2024, 3, 1, 9, 30, 0), .Pages = 2, .Consideration = 150000D})
        ' The Document sent to StoreDocument was built without a DocID, so it is read back by
        ' number and department 1 to get the DocID that the parties and the legal need.
        Dim document As Document = DataController.Documents.GetDocument("2024-000123", 1)
        DataController.Parties.StoreParties({New Party With {.DocumentID = document.DocID, .PartyName = "SMITH JOHN", .PartyType = 1, .SortOrder = 1},
                                             New Party With {.DocumentID = document.DocID, .PartyName = "JONES MARY", .PartyType = 2, .SortOrder = 2}})
        DataController.legals.StoreLegal(New Legal With {.DocID = document.DocID, .Block = "4", .Lot = "12", .LegalDescription = "LOT 12 BLOCK 4 OAK HILL ADDITION"})
        Dim instrument As Instrument = DataController.Instruments.GetInstrumentByCode("WD")

        ' For the values stored above this prints recorded 2024-03-01 09:30 and 2 pages; the N2
        ' format of 150000 follows the current culture, for example 150,000.00 in en-US.
        Console.WriteLine("Document {0}: number {1}, department {2}, recorded {3:yyyy-MM-dd HH:mm}, {4} pages, consideration {5:N2}",
                          document.DocID, document.DocNumber, document.DepartmentID, document.RecordDateTime, document.Pages, document.Consideration)
        Console.WriteLine("Instrument {0}: code {1}, {2} ({3} / {4})", instrument.Id, instrument.Code, instrument.Name, instrument.Party1, instrument.Party2)
    End Sub
End Module
