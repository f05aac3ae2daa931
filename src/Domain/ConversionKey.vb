' Records the identifiers that link a converted document (DocID) to its source keys for document,
' department and attachment. The constructor starts the strings as empty rather than Nothing.
Namespace Domain
Public Class ConversionKey
    Private _docID As Integer
    Private _documentID As String
    Private _department As String
    Private _attachmentID As String

    ''' <summary>
    ''' Starting every string at String.Empty means a fresh key never returns Nothing from its
    ''' getters until a caller assigns Nothing explicitly.
    ''' </summary>
    Public Sub New()
        _docID = 0
        _documentID = String.Empty
        _department = String.Empty
        _attachmentID = String.Empty
    End Sub

    ''' <summary>
    ''' Starts at 0, which is also what an unset key reports.
    ''' </summary>
    Public Property DocID() As Integer
        Get
            Return _docID
        End Get
        Set(ByVal value As Integer)
            _docID = value
        End Set
    End Property

    Public Property DocumentID() As String
        Get
            Return _documentID
        End Get
        Set(ByVal value As String)
            _documentID = value
        End Set
    End Property

    Public Property Department() As String
        Get
            Return _department
        End Get
        Set(ByVal value As String)
            _department = value
        End Set
    End Property

    Public Property AttachmentID() As String
        Get
            Return _attachmentID
        End Get
        Set(ByVal value As String)
            _attachmentID = value
        End Set
    End Property
End Class
End Namespace
