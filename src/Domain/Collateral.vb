' Holds one collateral item tied to a document through DocID, with year, make, VIN and notes kept
' as plain pass-through string properties.
Namespace Domain
Public Class Collateral
    Private _id As Integer
    Private _docID As Integer
    ''' <summary>
    ''' Held as a string, so values that are not numbers, or that are partial, are kept exactly as
    ''' given.
    ''' </summary>
    Private _yr As String
    Private _make As String
    ''' <summary>
    ''' No length or character checks are made when this is set.
    ''' </summary>
    Private _vin As String
    Private _notes As String

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only link to the owning document; no check is made that the id exists.
    ''' </summary>
    Public Property DocID() As Integer
        Get
            Return _docID
        End Get
        Set(ByVal value As Integer)
            _docID = value
        End Set
    End Property

    Public Property Yr() As String
        Get
            Return _yr
        End Get
        Set(ByVal value As String)
            _yr = value
        End Set
    End Property

    Public Property Make() As String
        Get
            Return _make
        End Get
        Set(ByVal value As String)
            _make = value
        End Set
    End Property

    Public Property VIN() As String
        Get
            Return _vin
        End Get
        Set(ByVal value As String)
            _vin = value
        End Set
    End Property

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
