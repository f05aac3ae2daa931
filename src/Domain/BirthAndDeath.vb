' Carries one birth or death record for a document: names, parents, identifiers and places as free
' text, plus optional birth and death dates. Most members are plain pass-through properties. The
' two date properties ignore assignments of Nothing, so a date cannot be cleared once it has been
' set. DocID links the record to its document.
Namespace Domain
Public Class BirthAndDeath
    Private _id As Integer
    Private _docID As Integer
    Private _mother As String
    Private _father As String
    ''' <summary>
    ''' Free text with no allowed values checked here.
    ''' </summary>
    Private _gender As String
    ''' <summary>
    ''' Stored exactly as assigned; no format or length is enforced.
    ''' </summary>
    Private _ssn As String
    ''' <summary>
    ''' Nullable, so an unknown birth date stays empty instead of falling back to Date.MinValue.
    ''' </summary>
    Private _birthDate As System.Nullable(Of Date)
    Private _deathDate As System.Nullable(Of Date)
    Private _city As String
    Private _county As String
    ''' <summary>
    ''' Kept as free text; nothing in this class limits it to particular record kinds.
    ''' </summary>
    Private _recordType As String
    Private _firstName As String
    Private _middleName As String
    Private _lastName As String
    Private _placeOfDeath As String
    Private _cemetery As String
    Private _suffix As String
    Private _plot As String
    Private _informant As String

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property DocID() As Integer
        Get
            Return _docID
        End Get
        Set(ByVal value As Integer)
            _docID = value
        End Set
    End Property

    Public Property Mother() As String
        Get
            Return _mother
        End Get
        Set(ByVal value As String)
            _mother = value
        End Set
    End Property

    Public Property Father() As String
        Get
            Return _father
        End Get
        Set(ByVal value As String)
            _father = value
        End Set
    End Property

    Public Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            _gender = value
        End Set
    End Property

    Public Property SSN() As String
        Get
            Return _ssn
        End Get
        Set(ByVal value As String)
            _ssn = value
        End Set
    End Property

    Public Property BirthDate() As System.Nullable(Of Date)
        Get
            ' Copies the stored value into a fresh Nullable. When nothing is stored, d keeps its
            ' default of Nothing, so the getter returns exactly what the field holds.
            Dim d As System.Nullable(Of Date)
            If (_birthDate.HasValue) Then
                d = _birthDate.Value
            End If
            Return d
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' An assignment of Nothing is ignored. For example, setting #1/2/1950# and then
            ' Nothing leaves #1/2/1950#, so a stored birth date cannot be cleared through this
            ' property.
            If (value.HasValue) Then
                _birthDate = value
            End If
        End Set
    End Property

    Public Property DeathDate() As System.Nullable(Of Date)
        Get
            ' Follows the same copy-out logic as BirthDate: the getter returns Nothing when no
            ' date is stored.
            Dim d As System.Nullable(Of Date)
            If (_deathDate.HasValue) Then
                d = _deathDate.Value
            End If
            Return d
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            ' An assignment of Nothing is skipped, so once a death date is set it stays until
            ' another real date replaces it.
            If (value.HasValue) Then
                _deathDate = value
            End If
        End Set
    End Property

    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            _city = value
        End Set
    End Property
    Public Property County() As String
        Get
            Return _county
        End Get
        Set(ByVal value As String)
            _county = value
        End Set
    End Property


    Public Property RecordType() As String
        Get
            Return _recordType
        End Get
        Set(ByVal value As String)
            _recordType = value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            _firstName = value
        End Set
    End Property

    Public Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal value As String)
            _middleName = value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            _lastName = value
        End Set
    End Property

    Public Property PlaceOfDeath() As String
        Get
            Return _placeOfDeath
        End Get
        Set(ByVal value As String)
            _placeOfDeath = value
        End Set
    End Property

    Public Property Cemetery() As String
        Get
            Return _cemetery
        End Get
        Set(ByVal value As String)
            _cemetery = value
        End Set
    End Property
    Public Property Plot() As String
        Get
            Return _plot
        End Get
        Set(ByVal value As String)
            _plot = value
        End Set
    End Property

    Public Property Suffix() As String
        Get
            Return _suffix
        End Get
        Set(ByVal value As String)
            _suffix = value
        End Set
    End Property

    Public Property Informant() As String
        Get
            Return _informant
        End Get
        Set(ByVal value As String)
            _informant = value
        End Set
    End Property


End Class
End Namespace
