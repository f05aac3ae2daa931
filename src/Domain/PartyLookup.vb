Namespace Domain
''' <summary>
''' Party name and address kept for lookups.
''' </summary>
Public Class PartyLookup
    Public Property PartyName As String
    Public Property Address1 As String
    Public Property Address2 As String
    Public Property City As String
    Public Property State As String
    Public Property Zip As String
    Public Property PartyCode As String
End Class
End Namespace
