Namespace Domain
''' <summary>
''' Value of one custom field on a document.
''' </summary>
Public Class CustomFieldValue
    Public Property ID As Integer
    Public Property FieldID As Integer
    Public Property DocID As Integer
    Public Property FieldValue As String
End Class
End Namespace
