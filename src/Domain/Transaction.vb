' Holds one money movement tied to a receipt, a receipt line and a document through ReceiptID,
' ReceiptItemID and DocID, plus an account, an amount and a payment type. Settable properties
' store what they are given without checks. FeeItemID, RefTransID and POAReceiptID always return
' 0. PaymentReference returns String.Empty, TransactionType returns "Document" and Void returns
' False. None of these has a setter, so every transaction reports the same values for them.
Namespace Domain
Public Class Transaction
    Private _id As Integer
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Private _receiptID As Integer = 0
    ''' <summary>
    ''' ReceiptID and ReceiptItemID are kept separately, and nothing here checks that the item
    ''' belongs to that receipt.
    ''' </summary>
    Public Property ReceiptID() As Integer
        Get
            Return _receiptID
        End Get
        Set(ByVal value As Integer)
            _receiptID = value
        End Set
    End Property

    Private _receiptItemID As Integer = 0
    Public Property ReceiptItemID() As Integer
        Get
            Return _receiptItemID
        End Get
        Set(ByVal value As Integer)
            _receiptItemID = value
        End Set
    End Property

    Private _docID As Integer = 0
    Public Property DocID() As Integer
        Get
            Return _docID
        End Get
        Set(ByVal value As Integer)
            _docID = value
        End Set
    End Property

    Private _AcctId As Integer = 0
    Public Property AccountID() As Integer
        Get
            Return _AcctId
        End Get
        Set(ByVal value As Integer)
            _AcctId = value
        End Set
    End Property

    Private _feeItemID As Integer = 0
    Public ReadOnly Property FeeItemID() As Integer

        Get
            Return 0
        End Get

    End Property

    Private _refTransID As Integer = 0
    Public ReadOnly Property RefTransID() As Integer
        Get
            Return 0
        End Get

    End Property

    Private _poaReceiptID As Integer = 0
    Public ReadOnly Property POAReceiptID() As Integer
        Get
            Return 0
        End Get

    End Property

    Private _amount As Decimal = 0
    ''' <summary>
    ''' No sign check is made; a negative amount is stored as given.
    ''' </summary>
    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            _amount = value
        End Set
    End Property

    Private _paymentType As String = String.Empty
    ''' <summary>
    ''' Free text; no fixed set of values is checked here.
    ''' </summary>
    Public Property PaymentType() As String
        Get
            Return _paymentType
        End Get
        Set(ByVal value As String)
            _paymentType = value
        End Set
    End Property

    Private _pmtRef As String = String.Empty
    Public ReadOnly Property PaymentReference() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _transType As String = String.Empty
    Public ReadOnly Property TransactionType() As String

        Get
            Return "Document"

        End Get

    End Property

    Private _void As Boolean = False
    Public ReadOnly Property Void() As Boolean
        Get
            Return False
        End Get
        
    End Property
End Class
End Namespace
