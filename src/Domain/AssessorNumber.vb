' Holds one assessor number linked to a document through DocID, as a plain data object whose only
' behaviour is the constant FromReceipt flag.
Namespace Domain
Public Class AssessorNumber
    Private _id As Integer
    Private _docId As Integer
    Private _assessorNumber As String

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
            Return _docId
        End Get
        Set(ByVal value As Integer)
            _docId = value
        End Set
    End Property

    Public Property AssessorNumber() As String
        Get
            Return _assessorNumber
        End Get
        Set(ByVal value As String)
            _assessorNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Has no backing field or setter and always returns False, so every instance reports the same
    ''' value.
    ''' </summary>
    Public ReadOnly Property FromReceipt() As Boolean
        Get
            Return False
        End Get
    End Property
End Class
End Namespace
