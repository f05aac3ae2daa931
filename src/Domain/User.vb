' Holds a user's identity and display data (ID, user name, full name, password and title) in
' settable properties. The remaining settings are read-only and return fixed values. These are
' cash drawer 1, Active True, LockDeptFilter True, and Internal, RequireReceiptLogin and
' WorkflowEnabled False.
Namespace Domain
Public Class User

    Private _id As Integer
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Private _userName As String = String.Empty
    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
        End Set
    End Property

    Private _fullName As String = String.Empty
    Public Property FullName() As String
        Get
            Return _fullName
        End Get
        Set(ByVal value As String)
            _fullName = value
        End Set
    End Property

    Private _password As String = String.Empty
    ''' <summary>
    ''' Stored and returned exactly as assigned; nothing here hashes, compares or checks it.
    ''' </summary>
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Private _cashDrawerID As Integer = 0
    ''' <summary>
    ''' Matches Receipt.CashDrawerID, which also always returns 1, so a user and a receipt from
    ''' these classes always report the same drawer.
    ''' </summary>
    Public ReadOnly Property CashDrawerID() As Integer
        Get
            Return 1
        End Get
        
    End Property

    Private _active As Boolean = True
    Public ReadOnly Property Active() As Boolean
        Get
            Return True
        End Get

    End Property

    Private _internal As Boolean = False
    Public ReadOnly Property Internal() As Boolean
        Get
            Return False
        End Get
        
    End Property

    Private _requireReceiptLogin As Boolean = False
    Public ReadOnly Property RequireReceiptLogin() As Boolean
        Get
            Return False
        End Get

    End Property

    Private _workflowEnabled As Boolean = False
    Public ReadOnly Property WorkflowEnabled() As Boolean

        Get
            Return False
        End Get

    End Property

    Private _lockDeptFilter As Boolean = False
    ''' <summary>
    ''' Always returns True and has no setter, so every user reports the filter as locked.
    ''' </summary>
    Public ReadOnly Property LockDeptFilter() As Boolean

        Get
            Return True
        End Get

    End Property

    Private _title As String = String.Empty
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property
End Class
End Namespace
