' Describes one conversion log entry: the document involved, the original and new values,
' exception text, a type, a comment and the conversion section. The constructor sets every string
' to String.Empty. EventTime and ActionTaken are computed rather than stored: EventTime reads the
' clock, and ActionTaken is a fixed text.
Namespace Domain
Public Class ConversionLog

    Private _docId As Integer
    Private _docNumber As String
    Private _orginalValue As String
    Private _newValue As String
    Private _exception As String
    Private _innerExeption As String
    Private _type As String
    Private _comment As String
    Private _conversionSection As String
    Private _eventTime As Date

    ''' <summary>
    ''' All string members start as String.Empty and DocID starts at 0, so an entry with only some
    ''' fields filled still returns empty strings for the rest.
    ''' </summary>
    Public Sub New()
        _docId = 0
        _docNumber = String.Empty
        _orginalValue = String.Empty
        _newValue = String.Empty
        _exception = String.Empty
        _innerExeption = String.Empty
        _type = String.Empty
        _comment = String.Empty
        _conversionSection = String.Empty
    End Sub

    Public Property DocID() As Integer
        Get
            Return _docId
        End Get
        Set(ByVal value As Integer)
            _docId = value
        End Set
    End Property

    Public Property DocNumber() As String
        Get
            Return _docNumber
        End Get
        Set(ByVal value As String)
            _docNumber = value
        End Set
    End Property

    Public Property OriginalValue() As String
        Get
            Return _orginalValue
        End Get
        Set(ByVal value As String)
            _orginalValue = value
        End Set
    End Property

    Public Property NewValue() As String
        Get
            Return _newValue
        End Get
        Set(ByVal value As String)
            _newValue = value
        End Set
    End Property

    ''' <summary>
    ''' Holds exception text as a plain string rather than an Exception object, so only whatever
    ''' text a caller copies in is kept.
    ''' </summary>
    Public Property Exception() As String
        Get
            Return _exception
        End Get
        Set(ByVal value As String)
            _exception = value
        End Set
    End Property

    Public Property InnerException() As String
        Get
            Return _innerExeption
        End Get
        Set(ByVal value As String)
            _innerExeption = value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            _comment = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property

    Public Property ConversionSection() As String
        Get
            Return _conversionSection
        End Get
        Set(ByVal value As String)
            _conversionSection = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current local time on each read. Two reads of the same entry can therefore
    ''' differ, and the value reflects when it is read, not when the entry was created.
    ''' </summary>
    Public ReadOnly Property EventTime() As Date
        Get
            Return Now()
        End Get
    End Property

    ''' <summary>
    ''' Always returns the fixed text "New"; there is no setter.
    ''' </summary>
    Public ReadOnly Property ActionTaken() As String
        Get
            Return "New"
        End Get
    End Property

End Class
End Namespace
