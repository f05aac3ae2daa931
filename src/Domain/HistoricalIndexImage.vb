Namespace Domain
''' <summary>
''' One page image of a historical index listing.
''' </summary>
Public Class HistoricalIndexImage
    Public Property HistoricalIndexListingID As Integer
    Public Property RelativePath As String
    Public Property FileName As String
    Public Property PageNumber As Integer
End Class
End Namespace
