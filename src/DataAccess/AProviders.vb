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
        Public MustOverride Sub StorePartyAddress(address As Domain.PartyAddress)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class APartyLookupProvider
        Inherits ADataHelper
        Public MustOverride Sub StorePartyLookups(partylookups As IEnumerable(Of ConversionStorage.Domain.PartyLookup))
        Public MustOverride Sub StorePartyLookup(partylookup As Domain.PartyLookup)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class APartyProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreParties(parties As IEnumerable(Of ConversionStorage.Domain.Party))
        Public MustOverride Sub StoreParty(party As Domain.Party)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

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


    Public MustInherit Class AReceiptItemProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreReceiptItems(receiptitems As IEnumerable(Of ConversionStorage.Domain.ReceiptItem))
        Public MustOverride Sub StoreReceiptItem(receiptitem As Domain.ReceiptItem)
        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class

    Public MustInherit Class ARelatedDocProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreRelatedDocs(relatedDocs As IEnumerable(Of ConversionStorage.Domain.RelatedDocument))
        Public MustOverride Sub StoreRelatedDoc(relatedDoc As Domain.RelatedDocument)

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub

    End Class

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

    Public MustInherit Class AUserProvider
        Inherits ADataHelper
        Public MustOverride Sub StoreUsers(users As IEnumerable(Of ConversionStorage.Domain.User))
        Public MustOverride Sub StoreUser(user As Domain.User)

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring, ProviderType.Sql)
        End Sub
    End Class
End Namespace
