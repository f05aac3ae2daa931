' Holds one subdivision's record: code, name, description, Twp/Rge/Sec strings, a condo flag,
' notes and two nullable links. Each property reads or writes its own field with no validation.
' The two nullable properties start at 0 rather than Nothing and ignore Nothing on assignment.
Namespace Domain
Public Class Subdivision

    ''' <summary>
    ''' Auto-implemented, so it starts at 0 like the other integers.
    ''' </summary>
    Public Property Id As Integer

    Private _code As String = String.Empty
    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal value As String)
            _code = value
        End Set
    End Property

    Private _name As String = String.Empty
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Private _cityid As Integer? = 0
    ''' <summary>
    ''' The field is initialized to 0, so a new Subdivision reports CityID 0 with HasValue True, not
    ''' Nothing. A HasValue check alone therefore does not show whether a city was assigned. Setting
    ''' Nothing afterwards keeps the current value.
    ''' </summary>
    Public Property CityID() As Integer?
        Get
            If _cityid.HasValue Then
                Return _cityid
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _cityid = value
            End If
            
        End Set
    End Property

    Private _description As String = String.Empty
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Private _twp As String = String.Empty
    ''' <summary>
    ''' Twp, Rge and Sec are kept as free-form strings, with no numeric parsing or range check.
    ''' </summary>
    Public Property Twp() As String
        Get
            Return _twp
        End Get
        Set(ByVal value As String)
            _twp = value
        End Set
    End Property

    Private _rge As String = String.Empty
    Public Property Rge() As String
        Get
            Return _rge
        End Get
        Set(ByVal value As String)
            _rge = value
        End Set
    End Property

    Private _sec As String = String.Empty
    Public Property Sec() As String
        Get
            Return _sec
        End Get
        Set(ByVal value As String)
            _sec = value
        End Set
    End Property

    Private _condo As Boolean = False
    Public Property Condo() As Boolean
        Get
            Return _condo
        End Get
        Set(ByVal value As Boolean)
            _condo = value
        End Set
    End Property

    Private _jurisdictionID As Integer? = 0
    ''' <summary>
    ''' Works like CityID: it starts as 0, not Nothing, and an assignment of Nothing is dropped.
    ''' </summary>
    Public Property JurisdictionID() As Integer?
        Get
            If _jurisdictionID.HasValue Then
                Return _jurisdictionID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _jurisdictionID = value
            End If
            
        End Set
    End Property

    Private _notes As String = String.Empty
    Public Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            _notes = value
        End Set
    End Property

End Class
End Namespace
