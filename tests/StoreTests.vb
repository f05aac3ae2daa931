''' <summary>
''' Checks that each remaining store provider on DataController writes its objects' fields to the
''' intended columns. Most tests store one record singly and two in a batch, all under one fresh key
''' from Database.NextKey. Rows reads them back with SELECT * ordered by the first column, and the
''' tests rely on that column rising with each insert, so the single record is row 0 and the batch
''' follows in order. Several tests pin column names that differ from property names, defaults the
''' store fills in, and values sent as NULL, including zero or negative IDs for some types.
''' </summary>
<Collection("Database")>
Public Class StoreTests
    ''' <summary>
    ''' The rows are ordered by column position 1 rather than by name, so the helper works for any
    ''' table; table and where are pasted into the SELECT as given.
    ''' </summary>
    Private Shared Function Rows(table As String, where As String) As DataRowCollection
        Return Database.Rows("SELECT * FROM " & table & " WHERE " & where & " ORDER BY 1")
    End Function

    <Fact>
    Public Sub PartiesAreStored()
        Dim docId As Integer = Database.NextKey()
        ' The single party goes in first, so it is row 0 when read back.
        DataController.Parties.StoreParty(New Party With {.DocumentID = docId, .PartyName = "SMITH JOHN", .PartyType = 1, .SortOrder = 1})
        DataController.Parties.StoreParties({New Party With {.DocumentID = docId, .PartyName = "JONES MARY", .PartyType = 2, .SortOrder = 2},
                                             New Party With {.DocumentID = docId, .PartyName = "JONES TOM", .PartyType = 2, .SortOrder = 3}})
        ' The table column is DocID, although the Party property is DocumentID.
        Dim stored As DataRowCollection = Rows("Parties", "DocID = " & docId)
        ' Three rows show that both the single call and each batch item were written.
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("SMITH JOHN", stored(0)("PartyName"))
        Assert.Equal(Of Object)(2, stored(2)("PartyType"))
        Assert.Equal(Of Object)(3, stored(2)("SortOrder"))
    End Sub

    <Fact>
    Public Sub PartyAddressesAreStored()
        Dim partyId As Integer = Database.NextKey()
        ' Only the first address sets State and Zip; the batch rows leave them unset.
        DataController.PartyAddresses.StorePartyAddress(New PartyAddress With {.PartyID = partyId, .Address1 = "1 MAIN ST", .City = "DOVER", .State = "DE", .Zip = "19901"})
        DataController.PartyAddresses.StorePartyAddresses({New PartyAddress With {.PartyID = partyId, .Address1 = "2 MAIN ST"}, New PartyAddress With {.PartyID = partyId, .Address2 = "APT 3"}})
        Dim stored As DataRowCollection = Rows("PartyAddresses", "PartyID = " & partyId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("DE", stored(0)("State"))
        Assert.Equal(Of Object)("19901", stored(0)("Zip"))
        ' Row 2 is the batch's second item, the only one that sets Address2.
        Assert.Equal(Of Object)("APT 3", stored(2)("Address2"))
    End Sub

    <Fact>
    Public Sub PartyLookupsAreStored()
        Dim code As String = "P" & Database.NextKey()
        ' All three lookups share one PartyCode, so the count covers only this test's rows.
        DataController.PartyLookups.StorePartyLookup(New PartyLookup With {.PartyCode = code, .PartyName = "FIRST BANK", .City = "DOVER"})
        DataController.PartyLookups.StorePartyLookups({New PartyLookup With {.PartyCode = code, .PartyName = "SECOND BANK"}, New PartyLookup With {.PartyCode = code, .Zip = "19901"}})
        Dim stored As DataRowCollection = Rows("PartyLookups", "PartyCode = '" & code & "'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("FIRST BANK", stored(0)("PartyName"))
        Assert.Equal(Of Object)("DOVER", stored(0)("City"))
        Assert.Equal(Of Object)("19901", stored(2)("Zip"))
    End Sub

    <Fact>
    Public Sub LegalsAreStored()
        Dim docId As Integer = Database.NextKey()
        ' Most Legal fields are filled here; the batch items below set only a description.
        DataController.legals.StoreLegal(New Legal With {.DocID = docId, .SubdivisionID = 5, .CityID = 6, .Block = "4", .Lot = "12", .LegalDescription = "LOT 12 BLOCK 4",
                                         .LegalCompare = 41200, .LegalSort = 1, .Page = 3, .AbstractNumber = 77, .SurveyName = "OAK HILL"})
        DataController.legals.StoreLegals({New Legal With {.DocID = docId, .LegalDescription = "LOT 13"}, New Legal With {.DocID = docId, .LegalDescription = "LOT 14"}})
        Dim stored As DataRowCollection = Rows("Legals", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        ' LegalDescription lands in a column named Legal, and LegalSort in one named Sort.
        Assert.Equal(Of Object)("LOT 12 BLOCK 4", stored(0)("Legal"))
        Assert.Equal(Of Object)(5, stored(0)("SubdivisionID"))
        Assert.Equal(Of Object)(6, stored(0)("CityID"))
        ' The L suffix matters: the column comes back as a Long, and a boxed Integer with the same
        ' value would not compare equal.
        Assert.Equal(Of Object)(41200L, stored(0)("LegalCompare"))
        Assert.Equal(Of Object)(1, stored(0)("Sort"))
        Assert.Equal(Of Object)(3, stored(0)("Page"))
        Assert.Equal(Of Object)(77, stored(0)("AbstractNumber"))
        Assert.Equal(Of Object)("LOT 14", stored(2)("Legal"))
    End Sub

    <Fact>
    Public Sub ImagesAreStored()
        Dim docId As Integer = Database.NextKey()
        ' RelativePath holds a backslash, which must come back unchanged.
        DataController.Images.StoreImage(New Image With {.DocID = docId, .RelativePath = "2024\03", .FileName = "a.tif", .PageNumber = 1, .ImageTypeID = 2, .LastModified = #3/1/2024#})
        DataController.Images.StoreImages({New Image With {.DocID = docId, .FileName = "b.tif", .PageNumber = 2}, New Image With {.DocID = docId, .FileName = "c.tif", .PageNumber = 3}})
        ' Images are filtered by the fresh DocID, so only these three are counted.
        Dim stored As DataRowCollection = Rows("Images", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("2024\03", stored(0)("RelativePath"))
        Assert.Equal(Of Object)(2, stored(0)("ImageTypeID"))
        Assert.Equal(Of Object)(#3/1/2024#, stored(0)("LastModified"))
        Assert.Equal(Of Object)("c.tif", stored(2)("FileName"))
        Assert.Equal(Of Object)(3, stored(2)("PageNumber"))
    End Sub

    <Fact>
    Public Sub HistoricalIndexListingsAreStored()
        Dim name As String = "H" & Database.NextKey()
        ' Only the first listing sets Restricted; all three share the Name used to find them.
        DataController.HistoricalIndexListings.StoreHistoricalIndexListing(New HistoricalIndexListing With {.Name = name, .ParentID = 12, .Restricted = True})
        DataController.HistoricalIndexListings.StoreHistoricalIndexListings({New HistoricalIndexListing With {.Name = name, .ParentID = 12}, New HistoricalIndexListing With {.Name = name, .ParentID = 13}})
        Dim stored As DataRowCollection = Rows("HistoricalIndexListings", "Name = '" & name & "'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)(12, stored(0)("ParentID"))
        Assert.Equal(Of Object)(True, stored(0)("Restricted"))
        Assert.Equal(Of Object)(13, stored(2)("ParentID"))
    End Sub

    <Fact>
    Public Sub HistoricalIndexImagesAreStored()
        Dim listingId As Integer = Database.NextKey()
        DataController.HistoricalIndexImages.StoreHistoricalIndexImage(New HistoricalIndexImage With {.HistoricalIndexListingID = listingId, .RelativePath = "idx", .FileName = "1.tif", .PageNumber = 1})
        DataController.HistoricalIndexImages.StoreHistoricalIndexImages({New HistoricalIndexImage With {.HistoricalIndexListingID = listingId, .FileName = "2.tif", .PageNumber = 2},
                                                                         New HistoricalIndexImage With {.HistoricalIndexListingID = listingId, .FileName = "3.tif", .PageNumber = 3}})
        ' Images are grouped by HistoricalIndexListingID, a fresh key with no listing row stored
        ' here.
        Dim stored As DataRowCollection = Rows("HistoricalIndexImages", "HistoricalIndexListingID = " & listingId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("idx", stored(0)("RelativePath"))
        Assert.Equal(Of Object)("3.tif", stored(2)("FileName"))
        Assert.Equal(Of Object)(3, stored(2)("PageNumber"))
    End Sub

    <Fact>
    Public Sub BookVaultListingsAreStored()
        Dim name As String = "B" & Database.NextKey()
        ' Only the first listing sets ParentID, Restricted and Active; the batch's first item sets
        ' nothing but Name.
        DataController.BookVaultListing.StoreBookVaultListing(New BookVaultListing With {.Name = name, .ParentID = 4, .Restricted = True, .Active = True})
        DataController.BookVaultListing.StoreBookVaultListings({New BookVaultListing With {.Name = name}, New BookVaultListing With {.Name = name, .Active = True}})
        Dim stored As DataRowCollection = Rows("BookVaultListings", "Name = '" & name & "'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)(4, stored(0)("ParentID"))
        Assert.Equal(Of Object)(True, stored(0)("Restricted"))
        Assert.Equal(Of Object)(True, stored(0)("Active"))
        ' An unset ParentID is written as NULL, while an unset Active is written as False.
        Assert.Equal(Of Object)(DBNull.Value, stored(1)("ParentID"))
        Assert.Equal(Of Object)(False, stored(1)("Active"))
    End Sub

    <Fact>
    Public Sub BookVaultImagesAreStored()
        Dim listingId As Integer = Database.NextKey()
        ' Only the first image sets CreatedDocID, so the second reads back NULL.
        DataController.BookVaultImages.StoreBookVaultImage(New BookVaultImage With {.BookVaultListingID = listingId, .RelativePath = "vault", .FileName = "1.tif", .PageNumber = 1, .CreatedDocID = 88})
        DataController.BookVaultImages.StoreBookVaultImages({New BookVaultImage With {.BookVaultListingID = listingId, .FileName = "2.tif", .PageNumber = 2},
                                                             New BookVaultImage With {.BookVaultListingID = listingId, .FileName = "3.tif", .PageNumber = 3}})
        Dim stored As DataRowCollection = Rows("BookVaultImages", "BookVaultListingID = " & listingId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("vault", stored(0)("RelativePath"))
        Assert.Equal(Of Object)(88, stored(0)("CreatedDocID"))
        Assert.Equal(Of Object)(DBNull.Value, stored(1)("CreatedDocID"))
        Assert.Equal(Of Object)("3.tif", stored(2)("FileName"))
        Assert.Equal(Of Object)(3, stored(2)("PageNumber"))
    End Sub

    <Fact>
    Public Sub BirthAndDeathRecordsAreStored()
        Dim docId As Integer = Database.NextKey()
        ' Every text and date field is filled so the loop below can check each column by name.
        DataController.BirthAndDeath.StoreBirthAndDeath(New BirthAndDeath With {.DocID = docId, .FirstName = "ANN", .LastName = "LEE", .Mother = "MARY", .Father = "JOHN",
                                                        .Gender = "F", .SSN = "123-45-6789", .BirthDate = #5/6/1901#, .DeathDate = #7/8/1980#, .City = "DOVER",
                                                        .County = "KENT", .RecordType = "D", .MiddleName = "B", .PlaceOfDeath = "HOME", .Cemetery = "OAK", .Suffix = "SR",
                                                        .Plot = "12", .Informant = "SON"})
        DataController.BirthAndDeath.StoreBirthAndDeaths({New BirthAndDeath With {.DocID = docId, .FirstName = "BOB"}, New BirthAndDeath With {.DocID = docId, .FirstName = "CY"}})
        Dim stored As DataRowCollection = Rows("BirthAndDeath", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        ' The keys are column names, which here match the property names one for one.
        Dim expected As New Dictionary(Of String, Object) From {
            {"FirstName", "ANN"}, {"LastName", "LEE"}, {"Mother", "MARY"}, {"Father", "JOHN"}, {"Gender", "F"}, {"SSN", "123-45-6789"},
            {"BirthDate", #5/6/1901#}, {"DeathDate", #7/8/1980#}, {"City", "DOVER"}, {"County", "KENT"}, {"RecordType", "D"}, {"MiddleName", "B"},
            {"PlaceOfDeath", "HOME"}, {"Cemetery", "OAK"}, {"Suffix", "SR"}, {"Plot", "12"}, {"Informant", "SON"}}
        For Each column As KeyValuePair(Of String, Object) In expected
            ' Boxed strings and dates compare by value, so each column is checked against its
            ' expected content.
            Assert.Equal(column.Value, stored(0)(column.Key))
        Next
        ' The batch's first record sets only FirstName, so its BirthDate is NULL.
        Assert.Equal(Of Object)(DBNull.Value, stored(1)("BirthDate"))
        Assert.Equal(Of Object)("CY", stored(2)("FirstName"))
    End Sub

    <Fact>
    Public Sub CustomFieldValuesAreStored()
        Dim docId As Integer = Database.NextKey()
        ' Field IDs 1, 2 and 3 follow store order, so row 2 holds FieldID 3.
        DataController.CustomFieldValue.StoreCustomFieldValue(New CustomFieldValue With {.DocID = docId, .FieldID = 1, .FieldValue = "PARCEL 9"})
        DataController.CustomFieldValue.StoreCustomFieldValues({New CustomFieldValue With {.DocID = docId, .FieldID = 2, .FieldValue = "B"}, New CustomFieldValue With {.DocID = docId, .FieldID = 3, .FieldValue = "C"}})
        Dim stored As DataRowCollection = Rows("CustomFieldValues", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("PARCEL 9", stored(0)("FieldValue"))
        Assert.Equal(Of Object)(3, stored(2)("FieldID"))
    End Sub

    <Fact>
    Public Sub SubdivisionsAreStored()
        Dim code As String = "S" & Database.NextKey()
        ' Code and Name land in the SubCode and SubdivisionName columns; Twp and Condo keep their
        ' names.
        DataController.Subdivisions.StoreSubdivision(New Subdivision With {.Code = code, .Name = "OAK HILL", .CityID = 12, .JurisdictionID = 3, .Twp = "1N", .Condo = True, .Notes = "n"})
        DataController.Subdivisions.StoreSubdivisions({New Subdivision With {.Code = code, .Name = "ELM"}, New Subdivision With {.Code = code, .Name = "PINE"}})
        Dim stored As DataRowCollection = Rows("Subdivisions", "SubCode = '" & code & "'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("OAK HILL", stored(0)("SubdivisionName"))
        Assert.Equal(Of Object)(12, stored(0)("CityID"))
        Assert.Equal(Of Object)(3, stored(0)("JurisdictionID"))
        Assert.Equal(Of Object)("1N", stored(0)("Twp"))
        Assert.Equal(Of Object)(True, stored(0)("Condo"))
        Assert.Equal(Of Object)("PINE", stored(2)("SubdivisionName"))
    End Sub

    <Fact>
    Public Sub CitiesAreStored()
        Dim name As String = "C" & Database.NextKey()
        ' Three names share one prefix, so the LIKE filter counts only this test's cities.
        DataController.Cities.StoreCity(New City With {.CityName = name})
        DataController.Cities.StoreCities({New City With {.CityName = name & "B"}, New City With {.CityName = name & "C"}})
        Assert.Equal(3, Rows("Cities", "CityName LIKE '" & name & "%'").Count)
    End Sub

    <Fact>
    Public Sub CollateralIsStored()
        Dim docId As Integer = Database.NextKey()
        ' Yr is written to a column named Year.
        DataController.Collaterals.StoreCollateral(New Collateral With {.DocID = docId, .Yr = "2019", .Make = "FORD", .VIN = "1FA123", .Notes = "blue"})
        DataController.Collaterals.StoreCollaterals({New Collateral With {.DocID = docId, .Make = "GMC"}, New Collateral With {.DocID = docId, .Make = "KIA"}})
        ' The table name is singular, unlike the provider and class names.
        Dim stored As DataRowCollection = Rows("Collateral", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("2019", stored(0)("Year"))
        Assert.Equal(Of Object)("1FA123", stored(0)("VIN"))
        Assert.Equal(Of Object)("KIA", stored(2)("Make"))
    End Sub

    <Fact>
    Public Sub CustomersAreStored()
        Dim name As String = "TITLE CO " & Database.NextKey()
        ' Cust-prefixed properties map to plain columns, such as CustCity to City and CustCredit
        ' to Credit, and AcctType goes to AccountType.
        DataController.Customers.StoreCustomer(New Customer With {.CustName = name, .CustCity = "DOVER", .CustCredit = 10D, .Limit = 500D, .Active = True,
                                               .AcctType = 2, .CustPrintReturnLabels = True, .ExternalID = "X1"})
        DataController.Customers.StoreCustomers({New Customer With {.CustName = name}, New Customer With {.CustName = name, .Contact = "ANN"}})
        Dim stored As DataRowCollection = Rows("Customers", "Name = '" & name & "'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("DOVER", stored(0)("City"))
        Assert.Equal(Of Object)(10D, stored(0)("Credit"))
        Assert.Equal(Of Object)(500D, stored(0)("Limit"))
        Assert.Equal(Of Object)(2, stored(0)("AccountType"))
        Assert.Equal(Of Object)(True, stored(0)("PrintReturnLabels"))
        Assert.Equal(Of Object)("ANN", stored(2)("Contact"))
    End Sub

    <Fact>
    Public Sub UsersAreStored()
        Dim name As String = "U" & Database.NextKey()
        ' Only the names and password are set; the asserts below show the store fills CashDrawerID
        ' with 1, Active and LockDeptFilter with True, and Internal with False.
        DataController.Users.StoreUser(New User With {.UserName = name, .FullName = "ANN LEE", .Password = "pw"})
        DataController.Users.StoreUsers({New User With {.UserName = name & "B"}, New User With {.UserName = name & "C"}})
        ' Each user name differs by suffix, so LIKE on the prefix finds all three.
        Dim stored As DataRowCollection = Rows("Users", "UserName LIKE '" & name & "%'")
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("ANN LEE", stored(0)("FullName"))
        Assert.Equal(Of Object)(1, stored(0)("CashDrawerID"))
        Assert.Equal(Of Object)(True, stored(0)("Active"))
        Assert.Equal(Of Object)(True, stored(0)("LockDeptFilter"))
        Assert.Equal(Of Object)(False, stored(0)("Internal"))
    End Sub

    <Fact>
    Public Sub RelatedDocumentsAreStored()
        Dim docId As Integer = Database.NextKey()
        ' Only the first link sets RelatedDocID; the batch items give a related document number
        ' instead.
        DataController.relatedDocs.StoreRelatedDoc(New RelatedDocument With {.DocID = docId, .RelatedDocID = 5, .RelationID = 2, .RelatedBook = "12", .RelatedPage = "34", .SortOrder = 1})
        DataController.relatedDocs.StoreRelatedDocs({New RelatedDocument With {.DocID = docId, .RelatedDocNumber = "2020-1"}, New RelatedDocument With {.DocID = docId, .RelatedDocNumber = "2020-2"}})
        Dim stored As DataRowCollection = Rows("RelatedDocs", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)(5, stored(0)("RelatedDocID"))
        Assert.Equal(Of Object)(2, stored(0)("RelationID"))
        Assert.Equal(Of Object)("34", stored(0)("RelatedPage"))
        ' Released is never set and reads back False, not NULL.
        Assert.Equal(Of Object)(False, stored(0)("Released"))
        ' An unset RelatedDocID goes out as NULL.
        Assert.Equal(Of Object)(DBNull.Value, stored(1)("RelatedDocID"))
        Assert.Equal(Of Object)("2020-2", stored(2)("RelatedDocNumber"))
    End Sub

    <Fact>
    Public Sub AssessorNumbersAreStored()
        Dim docId As Integer = Database.NextKey()
        ' Only the batch method is used here, so two rows are expected; FromReceipt is never set
        ' and reads back False.
        DataController.assessorNumber.StoreAssessorNumbers({New AssessorNumber With {.DocID = docId, .AssessorNumber = "1-01-001"}, New AssessorNumber With {.DocID = docId, .AssessorNumber = "1-01-002"}})
        Dim stored As DataRowCollection = Rows("AssessorNumbers", "DocID = " & docId)
        Assert.Equal(2, stored.Count)
        Assert.Equal(Of Object)("1-01-002", stored(1)("AssessorNumber"))
        Assert.Equal(Of Object)(False, stored(1)("FromReceipt"))
    End Sub

    <Fact>
    Public Sub ReceiptItemsAreStored()
        Dim receiptId As Integer = Database.NextKey()
        ' No Description is set, yet the first row reads back Document; the Department property
        ' lands in DepartmentID.
        DataController.receiptitem.StoreReceiptItem(New ReceiptItem With {.ReceiptID = receiptId, .DocID = 9, .InstrumentID = 3, .ChargeTotal = 24.5D, .SortOrder = 1, .Department = 2})
        DataController.receiptitem.StoreReceiptItems({New ReceiptItem With {.ReceiptID = receiptId, .SortOrder = 2}, New ReceiptItem With {.ReceiptID = receiptId, .SortOrder = 3}})
        Dim stored As DataRowCollection = Rows("ReceiptItems", "ReceiptID = " & receiptId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)(9, stored(0)("DocID"))
        Assert.Equal(Of Object)(3, stored(0)("InstrumentID"))
        Assert.Equal(Of Object)("Document", stored(0)("Description"))
        Assert.Equal(Of Object)(24.5D, stored(0)("ChargeTotal"))
        Assert.Equal(Of Object)(2, stored(0)("DepartmentID"))
        Assert.Equal(Of Object)(3, stored(2)("SortOrder"))
    End Sub

    <Fact>
    Public Sub TransactionsAreStored()
        Dim receiptId As Integer = Database.NextKey()
        ' DocID is written to a column named DocumentID, and TransactionType comes back Document
        ' although the test never sets it.
        DataController.transaction.StoreTransactions({New Transaction With {.ReceiptID = receiptId, .ReceiptItemID = 4, .DocID = 9, .Amount = 24.5D, .PaymentType = "CHECK", .AccountID = 6},
                                                      New Transaction With {.ReceiptID = receiptId, .Amount = 1D}})
        Dim stored As DataRowCollection = Rows("Transactions", "ReceiptID = " & receiptId)
        Assert.Equal(2, stored.Count)
        Assert.Equal(Of Object)(4, stored(0)("ReceiptItemID"))
        Assert.Equal(Of Object)(9, stored(0)("DocumentID"))
        Assert.Equal(Of Object)(24.5D, stored(0)("Amount"))
        Assert.Equal(Of Object)("CHECK", stored(0)("PaymentType"))
        Assert.Equal(Of Object)(6, stored(0)("AccountID"))
        Assert.Equal(Of Object)("Document", stored(0)("TransactionType"))
        Assert.Equal(Of Object)(1D, stored(1)("Amount"))
    End Sub

    <Fact>
    Public Sub ConversionLogsAreStored()
        Dim docId As Integer = Database.NextKey()
        ' ActionTaken and EventTime are not set; the asserts show the store writes New and a date
        ' value.
        DataController.ConversionLogProvider.StoreConversionLog(New ConversionLog With {.DocID = docId, .DocNumber = "2024-1", .OriginalValue = "a", .NewValue = "b",
                                                                 .Exception = "bad date", .Comment = "fixed", .Type = "Warning", .ConversionSection = "Documents"})
        DataController.ConversionLogProvider.StoreConversionLogs({New ConversionLog With {.DocID = docId, .Comment = "second"}, New ConversionLog With {.DocID = docId, .Comment = "third"}})
        Dim stored As DataRowCollection = Rows("ConversionLog", "DocID = " & docId)
        Assert.Equal(3, stored.Count)
        Assert.Equal(Of Object)("bad date", stored(0)("Exception"))
        Assert.Equal(Of Object)("Warning", stored(0)("Type"))
        Assert.Equal(Of Object)("Documents", stored(0)("ConversionSection"))
        Assert.Equal(Of Object)("New", stored(0)("ActionTaken"))
        ' Only the type is checked, because the test does not set this value and cannot predict
        ' it.
        Assert.IsType(Of Date)(stored(0)("EventTime"))
        Assert.Equal(Of Object)("third", stored(2)("Comment"))
    End Sub

    <Fact>
    Public Sub ConversionKeysAreStored()
        Dim docId As Integer = Database.NextKey()
        ' A single record; DocumentID here is a text key kept beside the numeric DocID.
        DataController.ConversionKeyProvider.StoreConversionKey(New ConversionKey With {.DocID = docId, .DocumentID = "OLD-7", .Department = "LAND", .AttachmentID = "A1"})
        Dim stored As DataRowCollection = Rows("ConversionKey", "DocID = " & docId)
        Assert.Equal(Of Object)("OLD-7", stored(0)("DocumentID"))
        Assert.Equal(Of Object)("LAND", stored(0)("Department"))
        Assert.Equal(Of Object)("A1", stored(0)("AttachmentID"))
    End Sub

    <Fact>
    Public Sub EventLogsAreStored()
        Dim itemId As Integer = Database.NextKey()
        ' Domain.EventLog is qualified by its namespace, and only the first entry sets
        ' EventDateTime.
        DataController.EventLogProvider.StoreEventLogs({New Domain.EventLog With {.ItemID = itemId, .Title = "Converted", .UserID = 3, .EventDateTime = #3/1/2024#, .ItemType = "Document", .WorkStation = "WS1"},
                                                        New Domain.EventLog With {.ItemID = itemId, .Title = "Second"}})
        Dim stored As DataRowCollection = Rows("EventLog", "ItemID = " & itemId)
        Assert.Equal(2, stored.Count)
        Assert.Equal(Of Object)("Converted", stored(0)("Title"))
        Assert.Equal(Of Object)(#3/1/2024#, stored(0)("EventDateTime"))
        ' The column is spelled Workstation, differing in case from the WorkStation property.
        Assert.Equal(Of Object)("WS1", stored(0)("Workstation"))
        ' An unset EventDateTime is written as NULL.
        Assert.Equal(Of Object)(DBNull.Value, stored(1)("EventDateTime"))
    End Sub

    ''' <summary>
    ''' Instrument, HistoricalIndexListing, Legal and Subdivision send an ID of zero or below as NULL;
    ''' Legal's LegalCompare is NULL only at exactly 0.
    ''' </summary>
    <Fact>
    Public Sub ZeroOrBelowIdsAreStoredAsNull()
        ' One key serves as the instrument code, the listing name and the subdivision code.
        Dim key As String = "Z" & Database.NextKey()
        ' BookTypeID 0 and FeeStructureID -1 both go to NULL, while FieldGroupID 5 is written as
        ' is.
        DataController.Instruments.StoreInstrument(New Instrument With {.Code = key, .BookTypeID = 0, .FeeStructureID = -1, .FieldGroupID = 5})
        Dim instrument As DataRow = Rows("Instruments", "Code = '" & key & "'")(0)
        Assert.Equal(Of Object)(DBNull.Value, instrument("BookTypeID"))
        Assert.Equal(Of Object)(DBNull.Value, instrument("FeeStructureID"))
        Assert.Equal(Of Object)(5, instrument("FieldGroupID"))

        ' A ParentID of 0 is stored as NULL rather than as a parent link.
        DataController.HistoricalIndexListings.StoreHistoricalIndexListing(New HistoricalIndexListing With {.Name = key, .ParentID = 0})
        Assert.Equal(Of Object)(DBNull.Value, Rows("HistoricalIndexListings", "Name = '" & key & "'")(0)("ParentID"))

        Dim docId As Integer = Database.NextKey()
        ' Page 0 and AbstractNumber -2 go to NULL, and so does LegalCompare 0; the second legal's
        ' LegalCompare of -5 is kept.
        DataController.legals.StoreLegals({New Legal With {.DocID = docId, .Page = 0, .AbstractNumber = -2, .LegalCompare = 0},
                                           New Legal With {.DocID = docId, .LegalCompare = -5}})
        Dim legals As DataRowCollection = Rows("Legals", "DocID = " & docId)
        Assert.Equal(Of Object)(DBNull.Value, legals(0)("Page"))
        Assert.Equal(Of Object)(DBNull.Value, legals(0)("AbstractNumber"))
        Assert.Equal(Of Object)(DBNull.Value, legals(0)("LegalCompare"))
        ' The column returns a Long, hence the L suffix on -5.
        Assert.Equal(Of Object)(-5L, legals(1)("LegalCompare"))

        ' CityID 0 and JurisdictionID -3 both become NULL.
        DataController.Subdivisions.StoreSubdivision(New Subdivision With {.Code = key, .CityID = 0, .JurisdictionID = -3})
        Dim subdivision As DataRow = Rows("Subdivisions", "SubCode = '" & key & "'")(0)
        Assert.Equal(Of Object)(DBNull.Value, subdivision("CityID"))
        Assert.Equal(Of Object)(DBNull.Value, subdivision("JurisdictionID"))
    End Sub
End Class
