' Describes a link from one document to another, identified by IDs and by the related document's
' number, book and page. The four nullable properties start as Nothing. Their setters drop
' Nothing, so once a value is assigned it cannot be reset to Nothing through the property. The
' three release flags return False and have no setters.
Namespace Domain
Public Class RelatedDocument

    Private _relatedDocID As Integer? = Nothing
    ''' <summary>
    ''' For example, set RelatedDocID to 7 and then to Nothing, and the getter still returns 7.
    ''' </summary>
    Public Property RelatedDocID() As Integer?
        Get
            If _relatedDocID.HasValue Then
                Return _relatedDocID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _relatedDocID = value
            End If
            
        End Set
    End Property

    Private _docId As Integer? = Nothing
    Public Property DocID() As Integer?
        Get
            If _docId.HasValue Then
                Return _docId
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _docId = value
            End If
        End Set
    End Property

    Private _relationID As Integer? = Nothing
    Public Property RelationID() As Integer?
        Get
            If _relationID.HasValue Then
                Return _relationID
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _relationID = value
            End If
        End Set
    End Property

    Private _relatedDocNumber As String = String.Empty
    ''' <summary>
    ''' RelatedDocNumber, RelatedBook and RelatedPage start as String.Empty. They store whatever is
    ''' assigned, including Nothing, with no format check.
    ''' </summary>
    Public Property RelatedDocNumber() As String
        Get
            Return _relatedDocNumber
        End Get
        Set(ByVal value As String)
            _relatedDocNumber = value
        End Set
    End Property

    Private _relatedBook As String = String.Empty
    Public Property RelatedBook() As String
        Get
            Return _relatedBook
        End Get
        Set(ByVal value As String)
            _relatedBook = value
        End Set
    End Property

    Private _relatedPage As String = String.Empty
    Public Property RelatedPage() As String
        Get
            Return _relatedPage
        End Get
        Set(ByVal value As String)
            _relatedPage = value
        End Set
    End Property

    Private _sortOrder As Integer? = Nothing
    Public Property SortOrder() As Integer?
        Get
            If _sortOrder.HasValue Then
                Return _sortOrder
            End If
            Return Nothing
        End Get
        Set(ByVal value As Integer?)
            If value.HasValue Then
                _sortOrder = value
            End If
            
        End Set
    End Property

    ''' <summary>
    ''' PartialRelase, FullRelease and Released each always return False, so code that tests them
    ''' never sees a released document.
    ''' </summary>
    Public ReadOnly Property PartialRelase() As Boolean

        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property FullRelease() As Boolean
        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property Released() As Boolean
        Get
            Return False
        End Get

    End Property

End Class
End Namespace
