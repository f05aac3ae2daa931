Namespace Domain
''' <summary>
''' Historical index listing entry. ParentID starts at 0, which is stored as no parent.
''' </summary>
Public Class HistoricalIndexListing
    Public Property Name As String
    Public Property ParentID As Integer? = 0
    Public Property Restricted As Boolean
End Class
End Namespace
