' Describes scanned book-vault content. A BookVaultImage is one page file, located by RelativePath
' and FileName, and points to its listing through BookVaultListingID. A BookVaultListing carries a
' name, flags and an optional ParentID. Both nullable properties accept only real values and
' ignore Nothing, so neither can be cleared once set.
Namespace Domain
Public Class BookVaultImage
    Private _id As Integer
    Private _bookVaultListingID As Integer
    Private _relativePath As String
    Private _fileName As String
    ''' <summary>
    ''' Defaults to 0 until assigned; nothing here checks that pages are numbered from 1 or are
    ''' unique.
    ''' </summary>
    Private _pageNumber As Integer
    Private _createdDocId As System.Nullable(Of Integer)

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property BookVaultListingID() As Integer
        Get
            Return _bookVaultListingID
        End Get
        Set(ByVal value As Integer)
            _bookVaultListingID = value
        End Set
    End Property

    Public Property RelativePath() As String
        Get
            Return _relativePath
        End Get
        Set(ByVal value As String)
            _relativePath = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    Public Property PageNumber() As Integer
        Get
            Return _pageNumber
        End Get
        Set(ByVal value As Integer)
            _pageNumber = value
        End Set
    End Property

    Public Property CreatedDocID() As System.Nullable(Of Integer)
        Get
            ' When no value is stored, the getter reaches End Get without a Return. VB then yields
            ' the default for Nullable(Of Integer), which is Nothing.
            If (_createdDocId.HasValue) Then
                Return _createdDocId
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' Nothing is ignored, so once a CreatedDocID is set it can only be replaced by another
            ' number, never cleared.
            If (value.HasValue) Then
                _createdDocId = value
            End If
        End Set
    End Property

End Class

Public Class BookVaultListing
    Private _id As Integer
    Private _name As String
    Private _restricted As Boolean
    ''' <summary>
    ''' The explicit Nothing matches the default for a Nullable field, so a new listing starts with
    ''' no ParentID.
    ''' </summary>
    Private _parentId As System.Nullable(Of Integer) = Nothing
    Private _active As Boolean

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property Restricted() As Boolean
        Get
            Return _restricted
        End Get
        Set(ByVal value As Boolean)
            _restricted = value
        End Set
    End Property

    Public Property ParentID() As System.Nullable(Of Integer)
        Get
            ' When no parent is stored, control falls through to End Get and the property returns
            ' Nothing.
            If (_parentId.HasValue) Then
                Return _parentId
            End If
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            ' As with CreatedDocID, assigning Nothing leaves any existing ParentID in place.
            If (value.HasValue) Then
                _parentId = value
            End If
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            _active = value
        End Set
    End Property

End Class
End Namespace
