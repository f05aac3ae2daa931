Namespace DataAccess

    ''' <summary>
    ''' Each abstract base in this file pairs a batch store with a single-item store. Its
    ''' constructor always passes ProviderType.Sql to ADataHelper, so a subclass cannot choose
    ''' another provider type through it.
    ''' </summary>
    Public MustInherit Class APartyAddressProvider
        Inherits ADataHelper
        ''' <summary>
        ''' The batch overload takes any IEnumerable, so a caller may pass an empty sequence or a
        ''' lazily built one.
        ''' </summary>
        Public MustOverride Sub StorePartyAddresses(address As IEnumerable(Of ConversionStorage.Domain.PartyAddress))
        ''' <summary>
        ''' Single-item counterpart of StorePartyAddresses. Both are MustOverride, so a concrete
        ''' subclass must give each a body before it can be instantiated.
        ''' </summary>
        Public MustOverride Sub StorePartyAddress(address As Domain.PartyAddress)
        ''' <summary>
        ''' This constructor is Public, but because the class is MustInherit it is only reached
        ''' through a subclass's MyBase.New call. The connection string is handed to ADataHelper
        ''' unchanged.
        ''' </summary>
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Stores PartyLookup values through the same pair used for party addresses: one method takes a
    ''' sequence and one takes a single lookup.
    ''' </summary>
    Public MustInherit Class APartyLookupProvider
        Inherits ADataHelper
        Public MustOverride Sub StorePartyLookups(partylookups As IEnumerable(Of ConversionStorage.Domain.PartyLookup))
        Public MustOverride Sub StorePartyLookup(partylookup As Domain.PartyLookup)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Declares writes only, so nothing on this base reads a party back or changes one already
    ''' stored.
    ''' </summary>
    Public MustInherit Class APartyProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreParties(parties As IEnumerable(Of ConversionStorage.Domain.Party))
        Public MustOverride Sub StoreParty(party As Domain.Party)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Along with the batch and single stores, this base requires a lookup by string code. A
    ''' subclass therefore has to implement reading as well as writing.
    ''' </summary>
    Public MustInherit Class AReceiptProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreReceipts(receipts As IEnumerable(Of ConversionStorage.Domain.Receipt))
        Public MustOverride Sub StoreReceipt(receipt As Domain.Receipt)
        ''' <summary>
        ''' This is the only read operation among these bases. Each subclass decides what a code
        ''' that matches nothing returns.
        ''' </summary>
        Public MustOverride Function GetReceiptByCode(code As String) As Domain.Receipt
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class


    ''' <summary>
    ''' No receipt key is passed beside the items, so both overrides receive only what the
    ''' ReceiptItem values themselves carry.
    ''' </summary>
    Public MustInherit Class AReceiptItemProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreReceiptItems(receiptitems As IEnumerable(Of ConversionStorage.Domain.ReceiptItem))
        Public MustOverride Sub StoreReceiptItem(receiptitem As Domain.ReceiptItem)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' The methods take RelatedDocument values, though their names and parameters shorten the type
    ''' to RelatedDoc.
    ''' </summary>
    Public MustInherit Class ARelatedDocProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreRelatedDocs(relatedDocs As IEnumerable(Of ConversionStorage.Domain.RelatedDocument))
        Public MustOverride Sub StoreRelatedDoc(relatedDoc As Domain.RelatedDocument)

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub

    End Class

    ''' <summary>
    ''' Subdivision storage with the usual batch and single-item pair. As elsewhere, the batch
    ''' overload puts no limit on the number of elements.
    ''' </summary>
    Public MustInherit Class ASubdivisionProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreSubdivisions(subdivs As IEnumerable(Of ConversionStorage.Domain.Subdivision))
        Public MustOverride Sub StoreSubdivision(subdiv As Domain.Subdivision)

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Unlike the other bases, this one declares only a batch store, so a caller with a single
    ''' transaction must wrap it in a collection.
    ''' </summary>
    Public MustInherit Class ATransactionProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreTransactions(transactions As IEnumerable(Of ConversionStorage.Domain.Transaction))

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub

    End Class

    ''' <summary>
    ''' User storage with the usual pair. An empty sequence is a valid argument to StoreUsers.
    ''' </summary>
    Public MustInherit Class AUserProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreUsers(users As IEnumerable(Of ConversionStorage.Domain.User))
        Public MustOverride Sub StoreUser(user As Domain.User)

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Like ATransactionProvider, this base declares only a batch store. A single assessor number
    ''' is stored by passing a one-element sequence.
    ''' </summary>
    Public MustInherit Class AAssessorNumberProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreAssessorNumbers(assessornumbers As IEnumerable(Of ConversionStorage.Domain.AssessorNumber))
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' The plural is formed as BirthAndDeaths. Both overrides receive whole BirthAndDeath records
    ''' rather than separate birth and death values.
    ''' </summary>
    Public MustInherit Class ABirthAndDeathProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreBirthAndDeaths(records As IEnumerable(Of ConversionStorage.Domain.BirthAndDeath))
        Public MustOverride Sub StoreBirthAndDeath(record As Domain.BirthAndDeath)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Book vault images have their own base, separate from the book vault listings below. Each has
    ''' its own batch and single-item store.
    ''' </summary>
    Public MustInherit Class ABookVaultImageProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreBookVaultImages(images As IEnumerable(Of ConversionStorage.Domain.BookVaultImage))
        Public MustOverride Sub StoreBookVaultImage(image As Domain.BookVaultImage)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Listing storage with the usual pair, kept apart from ABookVaultImageProvider so a subclass
    ''' implements one or the other.
    ''' </summary>
    Public MustInherit Class ABookVaultListingProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreBookVaultListings(listings As IEnumerable(Of ConversionStorage.Domain.BookVaultListing))
        Public MustOverride Sub StoreBookVaultListing(listing As Domain.BookVaultListing)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' CityProvider below is the concrete subclass of this base. Both of its overrides send the
    ''' same INSERT, one row per city.
    ''' </summary>
    Public MustInherit Class ACityProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreCities(cities As IEnumerable(Of ConversionStorage.Domain.City))
        Public MustOverride Sub StoreCity(city As Domain.City)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Collateral storage with the usual batch and single-item pair.
    ''' </summary>
    Public MustInherit Class ACollateralProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreCollaterals(collaterals As IEnumerable(Of ConversionStorage.Domain.Collateral))
        Public MustOverride Sub StoreCollateral(collateral As Domain.Collateral)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' The only base here with a single-item store and no batch overload. ConversionKeyProvider
    ''' implements it with one INSERT per call, so many keys means one call per key.
    ''' </summary>
    Public MustInherit Class AConversionKeyProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreConversionKey(key As Domain.ConversionKey)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' ConversionLog storage with both overloads. The single-item parameter is named conversionLog
    ''' while the batch one is conversionlogs.
    ''' </summary>
    Public MustInherit Class AConversionLogProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreConversionLogs(conversionlogs As IEnumerable(Of ConversionStorage.Domain.ConversionLog))
        Public MustOverride Sub StoreConversionLog(conversionLog As Domain.ConversionLog)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Custom field values are stored with the usual pair.
    ''' </summary>
    Public MustInherit Class ACustomFieldValueProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreCustomFieldValues(fieldValues As IEnumerable(Of ConversionStorage.Domain.CustomFieldValue))
        Public MustOverride Sub StoreCustomFieldValue(fieldValue As Domain.CustomFieldValue)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Customer storage with the usual pair.
    ''' </summary>
    Public MustInherit Class ACustomerProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreCustomers(customers As IEnumerable(Of ConversionStorage.Domain.Customer))
        Public MustOverride Sub StoreCustomer(customer As Domain.Customer)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Declares no MustOverride members, so a subclass only needs a constructor that passes a
    ''' connection string. Everything else it has comes from ADataHelper.
    ''' </summary>
    Public MustInherit Class ADocumentInstrumentProvider
        Inherits ADataHelper
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Adds a read and an update to the store pair. All four members are MustOverride, so a
    ''' subclass implements them together.
    ''' </summary>
    Public MustInherit Class ADocumentProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreDocuments(documents As IEnumerable(Of ConversionStorage.Domain.Document))
        Public MustOverride Sub StoreDocument(document As Domain.Document)
        ''' <summary>
        ''' Selects by a string code together with an integer dpt. How the override treats a code
        ''' that matches nothing is left to it.
        ''' </summary>
        Public MustOverride Function GetDocument(code As String, dpt As Integer) As Domain.Document
        ''' <summary>
        ''' Takes only the Document, so the override must find the row to change from values the
        ''' document itself carries.
        ''' </summary>
        Public MustOverride Sub UpdateDocument(document As Domain.Document)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Batch-only, like the transaction and assessor number bases. One event log is stored as a
    ''' one-element sequence.
    ''' </summary>
    Public MustInherit Class AEventLogProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreEventLogs(eventlogs As IEnumerable(Of ConversionStorage.Domain.EventLog))
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Historical index images get their own base, separate from the historical index listings that
    ''' follow.
    ''' </summary>
    Public MustInherit Class AHistoricalIndexImageProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreHistoricalIndexImages(images As IEnumerable(Of ConversionStorage.Domain.HistoricalIndexImage))
        Public MustOverride Sub StoreHistoricalIndexImage(image As Domain.HistoricalIndexImage)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Listing storage with the usual batch and single-item pair.
    ''' </summary>
    Public MustInherit Class AHistoricalIndexListingProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreHistoricalIndexListings(listings As IEnumerable(Of ConversionStorage.Domain.HistoricalIndexListing))
        Public MustOverride Sub StoreHistoricalIndexListing(listing As Domain.HistoricalIndexListing)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Image storage with the usual pair. The parameter name image matches the one used by the book
    ''' vault and historical index image bases.
    ''' </summary>
    Public MustInherit Class AImageProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreImages(images As IEnumerable(Of ConversionStorage.Domain.Image))
        Public MustOverride Sub StoreImage(image As Domain.Image)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Adds a read to the store pair but no update, unlike the document and marriage bases.
    ''' </summary>
    Public MustInherit Class AInstrumentProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreInstruments(instruments As IEnumerable(Of ConversionStorage.Domain.Instrument))
        Public MustOverride Sub StoreInstrument(instrument As Domain.Instrument)
        ''' <summary>
        ''' Lookup by a single string code, like GetReceiptByCode. Unlike GetDocument, no integer
        ''' accompanies the code.
        ''' </summary>
        Public MustOverride Function GetInstrumentByCode(code As String) As Domain.Instrument
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' Legal storage with the usual pair.
    ''' </summary>
    Public MustInherit Class ALegalProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreLegals(legals As IEnumerable(Of ConversionStorage.Domain.Legal))
        Public MustOverride Sub StoreLegal(legal As Domain.Legal)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    ''' <summary>
    ''' The method names drop the word Marriage (StoreLicenses, GetLicense, UpdateLicense), while
    ''' the type is MarriageLicense.
    ''' </summary>
    Public MustInherit Class AMarriageLicenseProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreLicenses(marriagelicenses As IEnumerable(Of ConversionStorage.Domain.MarriageLicense))
        Public MustOverride Sub StoreLicense(marriageLicense As Domain.MarriageLicense)
        ''' <summary>
        ''' Looked up by a string number, not by an integer id like the party and witness lookups.
        ''' </summary>
        Public MustOverride Function GetLicense(number As String) As Domain.MarriageLicense
        Public MustOverride Sub UpdateLicense(marriagelicense As Domain.MarriageLicense)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class AMarriagePartyParentProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreMarriagePartyParents(marriagepartyparents As IEnumerable(Of ConversionStorage.Domain.MarriagePartyParent))
        Public MustOverride Sub StoreMarriagePartyParent(marriagePartyParent As Domain.MarriagePartyParent)
        ''' <summary>
        ''' Selected by an integer party id and an integer typ. Both values go straight to the
        ''' override, which decides how they pick one record.
        ''' </summary>
        Public MustOverride Function GetMarriagePartyParent(partyId As Integer, typ As Integer) As Domain.MarriagePartyParent
        Public MustOverride Sub UpdateMarriagePartyParent(marriagepartyParent As Domain.MarriagePartyParent)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class AMarriagePartyProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreMarriageParties(marriageparties As IEnumerable(Of ConversionStorage.Domain.MarriageParty))
        Public MustOverride Sub StoreMarriageParty(marriageParty As Domain.MarriageParty)
        ''' <summary>
        ''' The pair licId and typ is all a subclass receives to pick a single MarriageParty, so one
        ''' license can map to different parties by typ.
        ''' </summary>
        Public MustOverride Function GetMarriageParty(licId As Integer, typ As Integer) As Domain.MarriageParty
        Public MustOverride Sub UpdateMarriageParty(marriageparty As Domain.MarriageParty)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class AMarriageWitnessProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreMarriageWitnesses(marriagewitnesses As IEnumerable(Of ConversionStorage.Domain.MarriageWitness))
        Public MustOverride Sub StoreMarriageWitness(marriagewitness As Domain.MarriageWitness)
        ''' <summary>
        ''' Callers that omit typ pass 0. Visual Basic requires an override to declare the same
        ''' optional parameter with the same default value.
        ''' </summary>
        Public MustOverride Function GetMarriageWitness(licId As Integer, name As String, Optional typ As Integer = 0) As Domain.MarriageWitness
        ''' <summary>
        ''' Takes only the witness, so the override finds the row to change from the witness's own
        ''' values.
        ''' </summary>
        Public MustOverride Sub UpdateMarriageWitness(marriagewitness As Domain.MarriageWitness)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class
End Namespace
