' Acts as a static access point that hands out one shared provider object per table, each built on
' first use from the connection string held in ConnectionInfo. The CreateConnectionString
' overloads set that string, either by filling a template stored in the application settings or by
' taking a complete string, and they must run before any provider property is first read. Each
' provider keeps the string it was created with. Every property follows the same check, create,
' return pattern over its own private shared field, so a field stays Nothing until its property is
' read.
Imports ConversionStorage.DataAccess

''' <summary>
''' Only singular active connection string is supported to match the application logic.
''' </summary>
Public Class DataController
    ''' <summary>
    ''' Stays empty until a CreateConnectionString overload runs. Any provider created while it is
    ''' empty is built with the empty string and keeps it.
    ''' </summary>
    Public Shared ConnectionInfo As String = String.Empty


#Region "Readonly Table member"
    ''' <summary>
    ''' These backing fields are typed as the abstract provider classes, while the getters construct
    ''' the concrete classes. Once a field is set, nothing in this class clears it, so later changes
    ''' to ConnectionInfo do not reach providers already created.
    ''' </summary>
    Private Shared _instrumentProvider As AInstrumentProvider = Nothing
    Private Shared _documentProvider As ADocumentProvider = Nothing
    Private Shared _docInstrumentProvider As ADocumentInstrumentProvider = Nothing
    Private Shared _partyProvider As APartyProvider = Nothing
    Private Shared _legalProvider As ALegalProvider = Nothing
    Private Shared _imageProvider As AImageProvider = Nothing
    Private Shared _historicalIndexListingProvider As AHistoricalIndexListingProvider = Nothing
    Private Shared _historicalIndexImageProvider As AHistoricalIndexImageProvider = Nothing
    Private Shared _bookVaultListingProvider As ABookVaultListingProvider = Nothing
    Private Shared _bookVaultImageProvider As ABookVaultImageProvider = Nothing
    Private Shared _customFieldValueProvider As ACustomFieldValueProvider = Nothing
    Private Shared _birthAndDeathProvider As ABirthAndDeathProvider = Nothing
    Private Shared _partyAddressProvider As APartyAddressProvider = Nothing
    Private Shared _subdivisionProvider As ASubdivisionProvider = Nothing
    Private Shared _cityProvider As ACityProvider = Nothing
    Private Shared _partyLookupProvider As APartyLookupProvider = Nothing
    Private Shared _collateralProvider As ACollateralProvider = Nothing
    Private Shared _customerProvider As ACustomerProvider = Nothing
    Private Shared _userProvider As AUserProvider = Nothing
    Private Shared _relatedDocProvider As ARelatedDocProvider = Nothing
    Private Shared _assessorNumberProvider As AAssessorNumberProvider = Nothing
    Private Shared _receiptProvider As AReceiptProvider = Nothing
    Private Shared _receiptItemProvider As AReceiptItemProvider = Nothing
    Private Shared _transactionProvider As ATransactionProvider = Nothing
    Private Shared _marriageLicenseProvider As AMarriageLicenseProvider = Nothing
    Private Shared _marriagePartyProvider As AMarriagePartyProvider = Nothing
    Private Shared _marriageWitnessProvider As AMarriageWitnessProvider = Nothing
    Private Shared _marriagePartyParentProvider As AMarriagePartyParentProvider = Nothing
    Private Shared _conversionLogProvider As AConversionLogProvider = Nothing
    Private Shared _conversionKeyProvider As AConversionKeyProvider = Nothing
    Private Shared _eventLogProvider As AEventLogProvider = Nothing

#End Region

#Region "Constructors"
    ''' <summary>
    ''' String.Format fills {0} with the server and {1} with the database. For instance, a template
    ''' "Server={0};Database={1}" with ("srv", "db") gives "Server=srv;Database=db". The result
    ''' overwrites the ClientConnectionString setting itself, so a second call formats the
    ''' already-filled string rather than the template.
    ''' </summary>
    Public Shared Sub CreateConnectionString(ByVal serverName As String, ByVal databaseName As String)
        My.Settings.ClientConnectionString = String.Format(My.Settings.ClientConnectionString, serverName, databaseName)
        ConnectionInfo = My.Settings.ClientConnectionString
    End Sub

    ''' <summary>
    ''' Fills the server template in the order server {0}, database {1}, user {2}, password {3}, and
    ''' overwrites ServerConnectionString in the same way. ConnectionInfo then points at the server
    ''' string instead of the client one.
    ''' </summary>
    Public Shared Sub CreateConnectionString(ByVal serverName As String, ByVal databaseName As String, ByVal userName As String, ByVal password As String)
        My.Settings.ServerConnectionString = String.Format(My.Settings.ServerConnectionString, serverName, databaseName, userName, password)
        ConnectionInfo = My.Settings.ServerConnectionString
    End Sub

    ''' <summary>
    ''' Takes a complete string as is, with no template involved, and stores it in the client
    ''' setting as well. Whichever overload ran most recently decides ConnectionInfo for providers
    ''' created afterwards.
    ''' </summary>
    Public Shared Sub CreateConnectionString(ByVal connectionString As String)
        My.Settings.ClientConnectionString = connectionString
        ConnectionInfo = My.Settings.ClientConnectionString
    End Sub
#End Region

#Region "ReadonlyProperties"
    ''' <summary>
    ''' Read ConnectionInfo only on this first creation; every later caller shares the same
    ''' InstrumentProvider object.
    ''' </summary>
    Public Shared ReadOnly Property Instruments() As AInstrumentProvider
        Get
            If (_instrumentProvider Is Nothing) Then
                _instrumentProvider = New InstrumentProvider(ConnectionInfo)
            End If
            Return _instrumentProvider
        End Get
    End Property
    ''' <summary>
    ''' Follows the same lazy pattern. Swapping in a different ADocumentProvider implementation
    ''' means changing the type constructed in this getter.
    ''' </summary>
    Public Shared ReadOnly Property Documents() As ADocumentProvider
        Get
            If (_documentProvider Is Nothing) Then
                _documentProvider = New DocumentProvider(ConnectionInfo)
            End If

            Return _documentProvider
        End Get
    End Property
    Public Shared ReadOnly Property DocumentInstruments() As ADocumentInstrumentProvider
        Get
            If (_docInstrumentProvider Is Nothing) Then
                _docInstrumentProvider = New DocumentInstrumentProvider(ConnectionInfo)
            End If

            Return _docInstrumentProvider
        End Get
    End Property
    Public Shared ReadOnly Property Parties() As APartyProvider
        Get
            If (_partyProvider Is Nothing) Then
                _partyProvider = New PartyProvider(ConnectionInfo)
            End If

            Return _partyProvider
        End Get
    End Property
    ''' <summary>
    ''' VB names are case-insensitive, so callers may write this lower-case name, or the other
    ''' lower-case names below, in any casing.
    ''' </summary>
    Public Shared ReadOnly Property legals() As ALegalProvider
        Get
            If (_legalProvider Is Nothing) Then
                _legalProvider = New LegalProvider(ConnectionInfo)
            End If

            Return _legalProvider
        End Get
    End Property
    ''' <summary>
    ''' Created once and then shared, like the other providers. Reading it before a connection
    ''' string is set fixes the empty string into this provider.
    ''' </summary>
    Public Shared ReadOnly Property Images() As AImageProvider
        Get
            If (_imageProvider Is Nothing) Then
                _imageProvider = New ImageProvider(ConnectionInfo)
            End If

            Return _imageProvider
        End Get
    End Property
    Public Shared ReadOnly Property HistoricalIndexListings() As AHistoricalIndexListingProvider
        Get
            If (_historicalIndexListingProvider Is Nothing) Then
                _historicalIndexListingProvider = New HistoricalIndexListingProvider(ConnectionInfo)
            End If

            Return _historicalIndexListingProvider
        End Get
    End Property
    Public Shared ReadOnly Property HistoricalIndexImages() As AHistoricalIndexImageProvider
        Get
            If (_historicalIndexImageProvider Is Nothing) Then
                _historicalIndexImageProvider = New HistoricalIndexImageProvider(ConnectionInfo)
            End If

            Return _historicalIndexImageProvider
        End Get
    End Property
    ''' <summary>
    ''' BookVaultListing and BookVaultImages are separate providers with separate fields, so each is
    ''' created independently on its own first read.
    ''' </summary>
    Public Shared ReadOnly Property BookVaultListing() As ABookVaultListingProvider
        Get
            If (_bookVaultListingProvider Is Nothing) Then
                _bookVaultListingProvider = New BookVaultListingProvider(ConnectionInfo)
            End If

            Return _bookVaultListingProvider
        End Get
    End Property
    Public Shared ReadOnly Property BookVaultImages() As ABookVaultImageProvider
        Get
            If (_bookVaultImageProvider Is Nothing) Then
                _bookVaultImageProvider = New BookVaultImageProvider(ConnectionInfo)
            End If

            Return _bookVaultImageProvider
        End Get
    End Property
    Public Shared ReadOnly Property CustomFieldValue() As ACustomFieldValueProvider
        Get
            If (_customFieldValueProvider Is Nothing) Then
                _customFieldValueProvider = New CustomFieldValueProvider(ConnectionInfo)
            End If

            Return _customFieldValueProvider
        End Get
    End Property

    Public Shared ReadOnly Property BirthAndDeath() As ABirthAndDeathProvider
        Get
            If (_birthAndDeathProvider Is Nothing) Then
                _birthAndDeathProvider = New BirthAndDeathProvider(ConnectionInfo)
            End If

            Return _birthAndDeathProvider
        End Get
    End Property

    Public Shared ReadOnly Property PartyAddresses() As APartyAddressProvider
        Get
            If (_partyAddressProvider Is Nothing) Then
                _partyAddressProvider = New PartyAddressProvider(ConnectionInfo)
            End If

            Return _partyAddressProvider
        End Get
    End Property

    ''' <summary>
    ''' Supplies the SubdivisionProvider, which sends Nothing or non-positive CityID and
    ''' JurisdictionID values as SQL NULL.
    ''' </summary>
    Public Shared ReadOnly Property Subdivisions() As ASubdivisionProvider
        Get
            If (_subdivisionProvider Is Nothing) Then
                _subdivisionProvider = New SubdivisionProvider(ConnectionInfo)
            End If

            Return _subdivisionProvider
        End Get
    End Property

    Public Shared ReadOnly Property Cities() As ACityProvider
        Get
            If (_cityProvider Is Nothing) Then
                _cityProvider = New CityProvider(ConnectionInfo)
            End If
            Return _cityProvider
        End Get
    End Property
    Public Shared ReadOnly Property PartyLookups() As APartyLookupProvider
        Get
            If (_partyLookupProvider Is Nothing) Then
                _partyLookupProvider = New PartyLookupProvider(ConnectionInfo)
            End If

            Return _partyLookupProvider
        End Get
    End Property

    Public Shared ReadOnly Property Collaterals() As ACollateralProvider
        Get
            If (_collateralProvider Is Nothing) Then
                _collateralProvider = New CollateralProvider(ConnectionInfo)
            End If
            Return _collateralProvider
        End Get
    End Property
    Public Shared ReadOnly Property Customers() As ACustomerProvider
        Get
            If (_customerProvider Is Nothing) Then
                _customerProvider = New CustomerProvider(ConnectionInfo)
            End If
            Return _customerProvider
        End Get
    End Property
    ''' <summary>
    ''' Supplies the UserProvider, which writes one Users row per User through its nine-parameter
    ''' INSERT.
    ''' </summary>
    Public Shared ReadOnly Property Users() As AUserProvider
        Get
            If (_userProvider Is Nothing) Then
                _userProvider = New UserProvider(ConnectionInfo)
            End If
            Return _userProvider
        End Get
    End Property
    Public Shared ReadOnly Property relatedDocs() As ARelatedDocProvider
        Get
            If (_relatedDocProvider Is Nothing) Then
                _relatedDocProvider = New RelatedDocProvider(ConnectionInfo)
            End If
            Return _relatedDocProvider
        End Get
    End Property
    Public Shared ReadOnly Property assessorNumber() As AAssessorNumberProvider
        Get
            If (_assessorNumberProvider Is Nothing) Then
                _assessorNumberProvider = New AssessorNumberProvider(ConnectionInfo)
            End If
            Return _assessorNumberProvider
        End Get
    End Property

    ''' <summary>
    ''' Receipts, receipt items and transactions each have their own provider field. None of these
    ''' properties creates the others.
    ''' </summary>
    Public Shared ReadOnly Property receipt() As AReceiptProvider
        Get
            If (_receiptProvider Is Nothing) Then
                _receiptProvider = New ReceiptProvider(ConnectionInfo)
            End If
            Return _receiptProvider
        End Get
    End Property

    Public Shared ReadOnly Property receiptitem() As AReceiptItemProvider
        Get
            If (_receiptItemProvider Is Nothing) Then
                _receiptItemProvider = New ReceiptItemProvider(ConnectionInfo)
            End If
            Return _receiptItemProvider
        End Get
    End Property
    ''' <summary>
    ''' Supplies the TransactionProvider, whose StoreTransactions issues one INSERT per transaction.
    ''' </summary>
    Public Shared ReadOnly Property transaction() As ATransactionProvider
        Get
            If (_transactionProvider Is Nothing) Then
                _transactionProvider = New TransactionProvider(ConnectionInfo)
            End If
            Return _transactionProvider
        End Get
    End Property

    Public Shared ReadOnly Property MarriageLicense() As AMarriageLicenseProvider
        Get
            If (_marriageLicenseProvider Is Nothing) Then
                _marriageLicenseProvider = New MarriageLicenseProvider(ConnectionInfo)
            End If
            Return _marriageLicenseProvider
        End Get
    End Property
    Public Shared ReadOnly Property MarriageParty() As AMarriagePartyProvider
        Get
            If (_marriagePartyProvider Is Nothing) Then
                _marriagePartyProvider = New MarriagePartyProvider(ConnectionInfo)
            End If
            Return _marriagePartyProvider
        End Get
    End Property
    Public Shared ReadOnly Property MarriageWitness() As AMarriageWitnessProvider
        Get
            If (_marriageWitnessProvider Is Nothing) Then
                _marriageWitnessProvider = New MarriageWitnessProvider(ConnectionInfo)
            End If
            Return _marriageWitnessProvider
        End Get
    End Property
    Public Shared ReadOnly Property MarriagePartyParent() As AMarriagePartyParentProvider
        Get
            If (_marriagePartyParentProvider Is Nothing) Then
                _marriagePartyParentProvider = New MarriagePartyParentProvider(ConnectionInfo)
            End If
            Return _marriagePartyParentProvider
        End Get
    End Property

    ''' <summary>
    ''' The property name matches the concrete class it constructs. The getter still returns the
    ''' abstract AConversionLogProvider type.
    ''' </summary>
    Public Shared ReadOnly Property ConversionLogProvider() As AConversionLogProvider
        Get
            If (_conversionLogProvider Is Nothing) Then
                _conversionLogProvider = New ConversionLogProvider(ConnectionInfo)
            End If
            Return _conversionLogProvider
        End Get
    End Property

    Public Shared ReadOnly Property ConversionKeyProvider() As AConversionKeyProvider
        Get
            If (_conversionKeyProvider Is Nothing) Then
                _conversionKeyProvider = New ConversionKeyProvider(ConnectionInfo)
            End If
            Return _conversionKeyProvider
        End Get
    End Property
    ''' <summary>
    ''' This is the last of the lazily created providers. Like the rest, it is never recreated once
    ''' built.
    ''' </summary>
    Public Shared ReadOnly Property EventLogProvider() As AEventLogProvider
        Get
            If (_eventLogProvider Is Nothing) Then
                _eventLogProvider = New EventLogProvider(ConnectionInfo)
            End If
            Return _eventLogProvider
        End Get
    End Property
#End Region
End Class
