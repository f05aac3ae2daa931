Namespace Domain
''' <summary>
''' One scanned page image of a document.
''' </summary>
Public Class Image
    Public Property DocID As Integer
    Public Property RelativePath As String
    Public Property FileName As String
    Public Property PageNumber As Integer
    Public Property ImageTypeID As Integer
    Public Property LastModified As Date?
End Class
End Namespace
