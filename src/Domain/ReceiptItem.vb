' Holds one line of a receipt as a plain record. It links to its receipt by ReceiptID and to a
' document by DocID and InstrumentID, and each settable property just reads or writes its own
' field.
Namespace Domain
Public Class ReceiptItem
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
    ''' Defaults to 0 until set; no check ties it to an existing receipt.
    ''' </summary>
    Public Property ReceiptID() As Integer
        Get
            Return _receiptID
        End Get
        Set(ByVal value As Integer)
            _receiptID = value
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

    Private _instrumentId As Integer = 0
    Public Property InstrumentID() As Integer
        Get
            Return _instrumentId
        End Get
        Set(ByVal value As Integer)
            _instrumentId = value
        End Set
    End Property

    Private _description As String = String.Empty
    ''' <summary>
    ''' Always returns "Document" and has no setter, so every item shows the same description.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return "Document"
        End Get
        
    End Property

    Private _chargeTotal As Decimal = 0
    Public Property ChargeTotal() As Decimal
        Get
            Return _chargeTotal
        End Get
        Set(ByVal value As Decimal)
            _chargeTotal = value
        End Set
    End Property

    Private _dept As Integer = 0
    Public Property Department() As Integer
        Get
            Return _dept
        End Get
        Set(ByVal value As Integer)
            _dept = value
        End Set
    End Property

    Private _sort As Integer = 0
    ''' <summary>
    ''' No uniqueness or range check is made, so two items can share a sort position.
    ''' </summary>
    Public Property SortOrder() As Integer
        Get
            Return _sort
        End Get
        Set(ByVal value As Integer)
            _sort = value
        End Set
    End Property
End Class
End Namespace
