''' <summary>
''' Stores marriage licenses, parties, parents and witnesses through DataController, reads one back
''' by its lookup keys, edits it, and checks the raw rows to see that only the edited record
''' changed. Each test draws a unique number or ID from Database.NextKey. Most store three records
''' under it, one singly and two through the batch method. Parties and parents are looked up by a
''' parent ID plus a type. Witnesses are looked up by license ID plus name, with an optional type
''' filter.
''' </summary>
<Collection("Database")>
Public Class MarriageTests
    <Fact>
    Public Sub LicensesAreStoredFoundAndUpdated()
        Dim number As String = "L" & Database.NextKey()
        ' MarriageDate is left unset so it should read back as Nothing.
        DataController.MarriageLicense.StoreLicense(New MarriageLicense With {.LicenseNumber = number, .ApplicationDate = #2/1/2024#, .PrintStats = True,
                                                    .HadCounciling = True, .RecordeByTitle = "Deputy", .ResidenceState = 23, .IssuedByTitle = "Clerk"})
        ' The B and C licenses share the base number as a prefix, so the LIKE query below finds
        ' all three, ordered base, B, C.
        DataController.MarriageLicense.StoreLicenses({New MarriageLicense With {.LicenseNumber = number & "B", .IssuedByTitle = "Clerk"},
                                                      New MarriageLicense With {.LicenseNumber = number & "C", .IssuedByTitle = "Clerk"}})

        Dim license As MarriageLicense = DataController.MarriageLicense.GetLicense(number)
        Assert.True(license.ID > 0)
        Assert.Equal(#2/1/2024#, license.ApplicationDate.Value)
        Assert.Null(license.MarriageDate)
        Assert.True(license.PrintStats)
        Assert.True(license.HadCounciling)
        Assert.Equal("Deputy", license.RecordeByTitle)
        Assert.Equal(23, license.ResidenceState)

        license.IssuedByTitle = "Deputy Clerk"
        ' Only the base license should take the new title; B and C keep Clerk.
        DataController.MarriageLicense.UpdateLicense(license)
        Dim rows As DataRowCollection = Database.Rows("SELECT IssuedByTitle FROM MarriageLicenses WHERE LicenseNumber LIKE '" & number & "%' ORDER BY LicenseNumber")
        Assert.Equal(Of Object)("Deputy Clerk", rows(0)("IssuedByTitle"))
        Assert.Equal(Of Object)("Clerk", rows(1)("IssuedByTitle"))
        Assert.Equal(Of Object)("Clerk", rows(2)("IssuedByTitle"))
    End Sub

    <Fact>
    Public Sub MarriagePartiesAreStoredFoundAndUpdated()
        ' A fresh key used as the license ID; no license row is stored under it here.
        Dim licenseId As Integer = Database.NextKey()
        DataController.MarriageParty.StoreMarriageParty(New MarriageParty With {.LicenseID = licenseId, .Type = 1, .FirstName = "ANN", .LastName = "LEE",
                                                        .DOB = #5/6/1990#, .State = 23, .InCityLimits = True, .ResidenceCounty = "KENT", .MarrigeCount = 1})
        ' Types 2 and 3 give each party a distinct key, so GetMarriageParty can pick a single one
        ' by license ID and type.
        DataController.MarriageParty.StoreMarriageParties({New MarriageParty With {.LicenseID = licenseId, .Type = 2, .LastName = "SHAW"},
                                                           New MarriageParty With {.LicenseID = licenseId, .Type = 3, .LastName = "WEST"}})

        Dim party As MarriageParty = DataController.MarriageParty.GetMarriageParty(licenseId, 1)
        Assert.True(party.ID > 0)
        Assert.Equal("ANN", party.FirstName)
        Assert.Equal(#5/6/1990#, party.DOB.Value)
        Assert.Equal(23, party.State)
        Assert.True(party.InCityLimits)
        Assert.Equal("KENT", party.ResidenceCounty)
        Assert.Equal(1, party.MarrigeCount)
        ' DateEnded is never set, so it comes back as Nothing.
        Assert.Null(party.DateEnded)
        Assert.Equal("SHAW", DataController.MarriageParty.GetMarriageParty(licenseId, 2).LastName)

        party.LastName = "SHAW-LEE"
        DataController.MarriageParty.UpdateMarriageParty(party)
        ' Ordering by Type maps rows 0, 1 and 2 to types 1, 2 and 3, so only type 1 should show
        ' the edit.
        Dim rows As DataRowCollection = Database.Rows("SELECT LastName FROM MarriageParties WHERE LicenseID = " & licenseId & " ORDER BY Type")
        Assert.Equal(Of Object)("SHAW-LEE", rows(0)("LastName"))
        Assert.Equal(Of Object)("SHAW", rows(1)("LastName"))
        Assert.Equal(Of Object)("WEST", rows(2)("LastName"))
    End Sub

    <Fact>
    Public Sub MarriagePartyParentsAreStoredFoundAndUpdated()
        ' A fresh key used as the party ID; the parents are told apart by Type.
        Dim partyId As Integer = Database.NextKey()
        DataController.MarriagePartyParent.StoreMarriagePartyParent(New MarriagePartyParent With {.PartyID = partyId, .Type = 1, .FullName = "JOHN LEE", .State = 23})
        DataController.MarriagePartyParent.StoreMarriagePartyParents({New MarriagePartyParent With {.PartyID = partyId, .Type = 2, .FullName = "MARY LEE"},
                                                                      New MarriagePartyParent With {.PartyID = partyId, .Type = 3, .FullName = "OTHER LEE"}})

        Dim parent As MarriagePartyParent = DataController.MarriagePartyParent.GetMarriagePartyParent(partyId, 1)
        Assert.True(parent.ID > 0)
        Assert.Equal("JOHN LEE", parent.FullName)
        Assert.Equal(23, parent.State)
        ' POB is never set, so it reads back as Nothing.
        Assert.Null(parent.POB)
        Assert.Equal("MARY LEE", DataController.MarriagePartyParent.GetMarriagePartyParent(partyId, 2).FullName)

        parent.FullName = "JOHN A LEE"
        DataController.MarriagePartyParent.UpdateMarriagePartyParent(parent)
        ' Ordering by Type puts the edited type 1 parent first, ahead of the two untouched batch
        ' parents.
        Dim rows As DataRowCollection = Database.Rows("SELECT FullName FROM MarriagePartyParents WHERE PartyID = " & partyId & " ORDER BY Type")
        Assert.Equal(Of Object)("JOHN A LEE", rows(0)("FullName"))
        Assert.Equal(Of Object)("MARY LEE", rows(1)("FullName"))
        Assert.Equal(Of Object)("OTHER LEE", rows(2)("FullName"))
    End Sub

    <Fact>
    Public Sub MarriageWitnessesAreStoredFoundAndUpdated()
        Dim licenseId As Integer = Database.NextKey()
        ' Only this witness gets a Type; the batch witnesses leave it unset.
        DataController.MarriageWitness.StoreMarriageWitness(New MarriageWitness With {.LicenseID = licenseId, .Name = "ANN WEST", .City = "DOVER", .Type = 1, .State = 23})
        DataController.MarriageWitness.StoreMarriageWitnesses({New MarriageWitness With {.LicenseID = licenseId, .Name = "BOB WEST", .City = "DOVER"},
                                                               New MarriageWitness With {.LicenseID = licenseId, .Name = "CY WEST", .City = "DOVER"}})

        ' No type argument is given, so the lookup goes by license ID and name alone.
        Dim witness As MarriageWitness = DataController.MarriageWitness.GetMarriageWitness(licenseId, "ANN WEST")
        Assert.True(witness.ID > 0)
        Assert.Equal("DOVER", witness.City)
        Assert.Equal(1, witness.Type)
        Assert.Equal(23, witness.State)
        ' A witness stored without a Type reads back with Type as Nothing.
        Assert.Null(DataController.MarriageWitness.GetMarriageWitness(licenseId, "BOB WEST").Type)

        witness.City = "SMYRNA"
        DataController.MarriageWitness.UpdateMarriageWitness(witness)
        ' Ordering by Name sorts the three witnesses alphabetically, so row 0 is the edited one.
        Dim rows As DataRowCollection = Database.Rows("SELECT City FROM MarriageWitnesses WHERE LicenseID = " & licenseId & " ORDER BY Name")
        Assert.Equal(Of Object)("SMYRNA", rows(0)("City"))
        Assert.Equal(Of Object)("DOVER", rows(1)("City"))
        Assert.Equal(Of Object)("DOVER", rows(2)("City"))
    End Sub

    <Fact>
    Public Sub GetMarriageWitnessFiltersOnATypeAndMatchesAnyTypeWithNone()
        Dim licenseId As Integer = Database.NextKey()
        ' The single witness has type 2 and a name holding a single quote.
        DataController.MarriageWitness.StoreMarriageWitness(New MarriageWitness With {.LicenseID = licenseId, .Name = "O'NEIL", .Type = 2})

        ' Asking for type 1 finds nothing, even though the name and license match.
        Assert.Null(DataController.MarriageWitness.GetMarriageWitness(licenseId, "O'NEIL", 1))
        Assert.Equal(2, DataController.MarriageWitness.GetMarriageWitness(licenseId, "O'NEIL", 2).Type)
        ' Without a type argument, a witness of any type matches.
        Assert.Equal(2, DataController.MarriageWitness.GetMarriageWitness(licenseId, "O'NEIL").Type)
        ' A different license ID gives Nothing for the same name.
        Assert.Null(DataController.MarriageWitness.GetMarriageWitness(licenseId + 1, "O'NEIL"))
    End Sub
End Class
