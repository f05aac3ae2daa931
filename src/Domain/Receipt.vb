' Holds one receipt's header data as a plain in-memory record: its number, the user and customer,
' an amount, a return-to address, status flags, optional timestamps and electronic identifiers. No
' member calls another. Each settable property reads or writes its own field, and nothing is
' validated. Several read-only properties return fixed values: cash drawer 1, type "Receipt" and
' empty customer address parts. The nullable properties share one rule: their setters ignore
' Nothing, so a value once set cannot be cleared through the property.
Namespace Domain
Public Class Receipt
    Private _id As Integer

    Private _receiptNumber As String = String.Empty
    ''' <summary>
    ''' Starts at 0 because the field has no initializer; nothing here assigns or checks it.
    ''' </summary>
    Public Property ReceiptID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    Public Property ReceiptNumber() As String
        Get
            Return _receiptNumber
        End Get
        Set(ByVal value As String)
            _receiptNumber = value
        End Set
    End Property

    Private _cashDrawerId As Integer = 1
    ''' <summary>
    ''' Always returns 1 and has no setter, so every receipt reports the same drawer.
    ''' </summary>
    Public ReadOnly Property CashDrawerID() As Integer
        Get
            Return 1
        End Get
        
    End Property

    Private _userId As Integer = 1
    ''' <summary>
    ''' Defaults to 1 until a caller assigns another user.
    ''' </summary>
    Public Property UserID() As Integer
        Get
            Return _userId
        End Get
        Set(ByVal value As Integer)
            _userId = value
        End Set
    End Property

    Private _type As String = String.Empty
    ''' <summary>
    ''' Always returns the literal "Receipt" and has no setter.
    ''' </summary>
    Public ReadOnly Property ReceiptType() As String
        Get
            Return "Receipt"
        End Get
        
    End Property

    Private _receiptDateTime As DateTime? = Nothing
    ''' <summary>
    ''' Assigning Nothing is ignored and the previous value stays. For example, set it to a date,
    ''' then to Nothing, and the getter still returns that date. A receipt whose date was never set
    ''' returns Nothing (HasValue False).
    ''' </summary>
    Public Property ReceiptDateTime() As DateTime?
        Get
            If _receiptDateTime.HasValue Then
                Return _receiptDateTime.Value
            End If
            Return Nothing
        End Get
        Set(ByVal value As DateTime?)
            If value.HasValue Then
                _receiptDateTime = value
            End If
            
        End Set
    End Property

    Private _memo As String = String.Empty
    Public Property Memo() As String
        Get
            Return _memo
        End Get
        Set(ByVal value As String)
            _memo = value
        End Set
    End Property

    Private _customerID As Integer = 0
    Public Property CustomeriD() As Integer
        Get
            Return _customerID
        End Get
        Set(ByVal value As Integer)
            _customerID = value
        End Set
    End Property

    Private _customerName As String = String.Empty
    Public Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            _customerName = value
        End Set
    End Property

    Private _customerAdd1 As String = String.Empty
    ''' <summary>
    ''' CustomerAdd1 through CustomerZip each return String.Empty and have no setter, so only
    ''' CustomerName carries customer details here. The Return address properties further down are
    ''' the settable ones.
    ''' </summary>
    Public ReadOnly Property CustomerAdd1() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _customerAdd2 As String = String.Empty
    Public ReadOnly Property CustomerAdd2() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _customerCity As String = String.Empty
    Public ReadOnly Property CustomerCity() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _customerState As String = String.Empty
    Public ReadOnly Property CustomerState() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _customerZip As String = String.Empty
    Public ReadOnly Property CustomerZip() As String
        Get
            Return String.Empty
        End Get
        
    End Property

    Private _returnName As String = String.Empty
    Public Property ReturnName() As String
        Get
            Return _returnName
        End Get
        Set(ByVal value As String)
            _returnName = value
        End Set
    End Property

    Private _amount As Decimal = 0
    ''' <summary>
    ''' Decimal avoids binary rounding on currency. No sign or range check is made, so a negative
    ''' amount is stored as given.
    ''' </summary>
    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            _amount = value
        End Set
    End Property

    Private _returnAdd1 As String = String.Empty
    Public Property ReturnAdd1() As String
        Get
            Return _returnAdd1
        End Get
        Set(ByVal value As String)
            _returnAdd1 = value
        End Set
    End Property

    Private _returnAdd2 As String = String.Empty
    Public Property ReturnAdd2() As String
        Get
            Return _returnAdd2
        End Get
        Set(ByVal value As String)
            _returnAdd2 = value
        End Set
    End Property

    Private _returnCity As String = String.Empty
    Public Property ReturnCity() As String
        Get
            Return _returnCity
        End Get
        Set(ByVal value As String)
            _returnCity = value
        End Set
    End Property

    Private _returnState As String = String.Empty
    Public Property ReturnState() As String
        Get
            Return _returnState
        End Get
        Set(ByVal value As String)
            _returnState = value
        End Set
    End Property

    Private _returnZip As String = String.Empty
    Public Property ReturnZip() As String
        Get
            Return _returnZip
        End Get
        Set(ByVal value As String)
            _returnZip = value
        End Set
    End Property

    Private _void As Boolean = False
    ''' <summary>
    ''' Void, Printed and Changed are independent flags that start False; nothing in this class sets
    ''' one from another.
    ''' </summary>
    Public Property Void() As Boolean
        Get
            Return _void
        End Get
        Set(ByVal value As Boolean)
            _void = value
        End Set
    End Property

    Private _printed As Boolean = False
    Public Property Printed() As Boolean
        Get
            Return _printed
        End Get
        Set(ByVal value As Boolean)
            _printed = value
        End Set
    End Property

    Private _changed As Boolean = False
    Public Property Changed() As Boolean
        Get
            Return _changed
        End Get
        Set(ByVal value As Boolean)
            _changed = value
        End Set
    End Property

    Private _createDateTime As DateTime? = Nothing
    ''' <summary>
    ''' Follows the same rule as ReceiptDateTime: a Nothing passed to the setter is dropped and the
    ''' stored value is kept.
    ''' </summary>
    Public Property CreateDateTime() As DateTime?
        Get
            If _createDateTime.HasValue Then
                Return _createDateTime
            End If
            Return Nothing
        End Get
        Set(ByVal value As DateTime?)
            If value.HasValue Then
                _createDateTime = value
            End If
            
        End Set
    End Property

    Private _eRecorded As Boolean = False
    Public Property eRecorded() As Boolean
        Get
            Return _eRecorded
        End Get
        Set(ByVal value As Boolean)
            _eRecorded = value
        End Set
    End Property

    Private _eVendorID As Integer? = Nothing
    ''' <summary>
    ''' eVendorID and ePackageID start as Nothing and follow the same keep-last-value rule. A
    ''' HasValue check therefore shows whether either was ever assigned.
    ''' </summary>
    Public Property eVendorID() As Integer?
        Get
            If _eVendorID.HasValue Then
                Return _eVendorID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _eVendorID = value
            End If
            
        End Set
    End Property

    Private _ePackageID As Integer? = Nothing
    Public Property ePackageID() As Integer?
        Get

            If _ePackageID.HasValue Then
                Return _ePackageID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _ePackageID = value
            End If
            
        End Set
    End Property
End Class
End Namespace
