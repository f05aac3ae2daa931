''' <summary>
''' Round-trips documents, instruments, receipts and marriage licenses through DataController's
''' providers against the shared database. Where the raw columns matter, it reads them back through
''' Database.Rows. Each test takes a fresh key from Database.NextKey, so its rows do not collide
''' with another test's in the shared catalog. The tests pin three behaviours: zero amounts and
''' missing dates are written as NULL and read back as zero or Nothing, keys holding a single quote
''' are still found, and lookups with no match give Nothing.
''' </summary>
<Collection("Database")>
Public Class DocumentTests
    <Fact>
    Public Sub DocumentsAreStoredFoundAndUpdated()
        Dim number As String = "D" & Database.NextKey()
        ' Every typed field is set so the read-back below checks each column's round trip, not
        ' only the key.
        DataController.Documents.StoreDocument(New Document With {.DocNumber = number, .DepartmentID = 1, .DocumentDate = #3/1/2024#, .Pages = 3, .CustomerID = 7,
                                               .Consideration = 1500D, .Paid = 12.5D, .MortgageAmount = 90000D, .eVendorID = 4, .Exempt = True, .ReceivedFrom = "TITLE CO"})
        ' Both batch rows share the document number and differ only by department, so GetDocument
        ' must filter on number and department together to pick the right one.
        DataController.Documents.StoreDocuments({New Document With {.DocNumber = number, .DepartmentID = 2, .Notes = "second"},
                                                 New Document With {.DocNumber = number, .DepartmentID = 3, .Notes = "third"}})

        ' Department 1 is the row written by the single StoreDocument call.
        Dim document As Document = DataController.Documents.GetDocument(number, 1)
        Assert.True(document.DocID > 0)
        Assert.Equal(#3/1/2024#, document.DocumentDate.Value)
        Assert.Equal(3, document.Pages)
        Assert.Equal(7, document.CustomerID)
        Assert.Equal(1500D, document.Consideration)
        Assert.Equal(12.5D, document.Paid)
        Assert.Equal(90000D, document.MortgageAmount)
        Assert.Equal(4, document.eVendorID)
        Assert.True(document.Exempt)
        Assert.Equal("TITLE CO", document.ReceivedFrom)
        ' Department 2 comes from the batch call, showing StoreDocuments writes each item.
        Assert.Equal("second", DataController.Documents.GetDocument(number, 2).Notes)

        document.Notes = "changed"
        document.Pages = 4
        ' The query below orders by DepartmentID, so rows 0, 1 and 2 are departments 1, 2 and 3,
        ' and only row 0 should show the edit.
        DataController.Documents.UpdateDocument(document)
        Dim rows As DataRowCollection = Database.Rows("SELECT Notes, Pages FROM Documents WHERE DocNumber = '" & number & "' ORDER BY DepartmentID")
        Assert.Equal(Of Object)("changed", rows(0)("Notes"))
        Assert.Equal(Of Object)(4, rows(0)("Pages"))
        Assert.Equal(Of Object)("second", rows(1)("Notes"))
        Assert.Equal(Of Object)("third", rows(2)("Notes"))
    End Sub

    <Fact>
    Public Sub ZeroAmountsAndMissingDatesGoOutAsNullAndComeBackAsZeroAndNothing()
        Dim number As String = "D" & Database.NextKey()
        ' Only the key fields are set, so every amount, vendor ID and date stays at its default.
        DataController.Documents.StoreDocument(New Document With {.DocNumber = number, .DepartmentID = 1})

        Dim row As DataRow = Database.Rows("SELECT * FROM Documents WHERE DocNumber = '" & number & "'")(0)
        ' Defaults are expected in the table as NULL, not as 0 or a minimum date.
        For Each column As String In {"Paid", "Consideration", "MortgageAmount", "eVendorID", "DocumentDate", "DateReturned", "ValidatedDate", "ExpirationDate"}
            Assert.Equal(Of Object)(DBNull.Value, row(column))
        Next

        ' The NULLs come back as 0 for amounts and IDs and as Nothing for the nullable dates.
        Dim document As Document = DataController.Documents.GetDocument(number, 1)
        Assert.Equal(0D, document.Paid)
        Assert.Equal(0D, document.Consideration)
        Assert.Equal(0D, document.MortgageAmount)
        Assert.Equal(0, document.eVendorID)
        Assert.Null(document.DocumentDate)
        Assert.Null(document.ExpirationDate)

        ' Writing the read-back object again still sends zero IDs, counts and amounts as NULL, so
        ' a round trip does not turn a NULL into 0.
        DataController.Documents.UpdateDocument(document)
        row = Database.Rows("SELECT * FROM Documents WHERE DocNumber = '" & number & "'")(0)
        For Each column As String In {"CustomerID", "ReceiptID", "CreatorID", "LastModID", "Pages", "Paid"}
            Assert.Equal(Of Object)(DBNull.Value, row(column))
        Next
    End Sub

    <Fact>
    Public Sub InstrumentsAreStoredAndFoundByCode()
        Dim code As String = "I" & Database.NextKey()
        ' BookTypeID is left unset so it can be checked as 0 on the way back.
        DataController.Instruments.StoreInstrument(New Instrument With {.Code = code, .Name = "Warranty Deed", .Party1 = "Grantor", .IsDocumentType = True, .FeeStructureID = 3})
        DataController.Instruments.StoreInstruments({New Instrument With {.Code = code & "B", .Name = "Mortgage"}, New Instrument With {.Code = code & "C", .Name = "Release"}})

        ' The B and C instruments are separate rows with their own codes, so this lookup must
        ' match the code exactly.
        Dim instrument As Instrument = DataController.Instruments.GetInstrumentByCode(code)
        Assert.True(instrument.Id > 0)
        Assert.Equal("Warranty Deed", instrument.Name)
        Assert.Equal("Grantor", instrument.Party1)
        Assert.True(instrument.IsDocumentType)
        Assert.Equal(3, instrument.FeeStructureID)
        Assert.Equal(0, instrument.BookTypeID)
        Assert.Equal("Release", DataController.Instruments.GetInstrumentByCode(code & "C").Name)
    End Sub

    <Fact>
    Public Sub ReceiptsAreStoredAndFoundByCode()
        Dim number As String = "R" & Database.NextKey()
        ' ePackageID is left unset so it can be checked as Nothing below.
        DataController.receipt.StoreReceipt(New Receipt With {.ReceiptNumber = number, .Memo = "first", .CustomeriD = 5, .ReceiptDateTime = #3/1/2024 9:30:00 AM#, .eVendorID = 3, .Void = True})
        DataController.receipt.StoreReceipts({New Receipt With {.ReceiptNumber = number & "B"}, New Receipt With {.ReceiptNumber = number & "C", .Memo = "third"}})

        Dim receipt As Receipt = DataController.receipt.GetReceiptByCode(number)
        Assert.True(receipt.ReceiptID > 0)
        Assert.Equal("first", receipt.Memo)
        Assert.Equal(5, receipt.CustomeriD)
        Assert.Equal(#3/1/2024 9:30:00 AM#, receipt.ReceiptDateTime.Value)
        Assert.Equal(3, receipt.eVendorID)
        Assert.Null(receipt.ePackageID)
        Assert.True(receipt.Void)
        Assert.Equal("third", DataController.receipt.GetReceiptByCode(number & "C").Memo)
        ' The Type column holds Receipt although this test never sets a type.
        Assert.Equal(Of Object)("Receipt", Database.Rows("SELECT Type FROM Receipts WHERE ReceiptNumber = '" & number & "'")(0)("Type"))
    End Sub

    <Fact>
    Public Sub LookupsFindAQuotedKeyAndGiveNothingForNoMatch()
        ' The key contains a single quote, and each lookup below must still find the row by it.
        Dim key As String = "O'Neil " & Database.NextKey()
        DataController.Documents.StoreDocument(New Document With {.DocNumber = key, .DepartmentID = 1})
        DataController.Instruments.StoreInstrument(New Instrument With {.Code = key})
        DataController.receipt.StoreReceipt(New Receipt With {.ReceiptNumber = key})
        DataController.MarriageLicense.StoreLicense(New MarriageLicense With {.LicenseNumber = key})

        Assert.Equal(key, DataController.Documents.GetDocument(key, 1).DocNumber)
        Assert.Equal(key, DataController.Instruments.GetInstrumentByCode(key).Code)
        Assert.Equal(key, DataController.receipt.GetReceiptByCode(key).ReceiptNumber)
        Assert.Equal(key, DataController.MarriageLicense.GetLicense(key).LicenseNumber)

        ' The document exists only under department 1, so department 2 is a miss; the other
        ' lookups miss by appending X to the key.
        Assert.Null(DataController.Documents.GetDocument(key, 2))
        Assert.Null(DataController.Instruments.GetInstrumentByCode(key & "X"))
        Assert.Null(DataController.receipt.GetReceiptByCode(key & "X"))
        Assert.Null(DataController.MarriageLicense.GetLicense(key & "X"))
    End Sub
End Class
