' Inserts Domain.HistoricalIndexImage records into the HistoricalIndexImages table through
' AHistoricalIndexImageProvider's Insert helper. The single and batch store methods both send the
' statement from query() with the four parameters built by parameters(), one Insert call per
' image.
Imports ConversionStorage.DataAccess

Namespace DataAccess
Public Class HistoricalIndexImageProvider
    Inherits AHistoricalIndexImageProvider

    Public Sub New(ByVal connectionstring As String)
        MyBase.New(connectionstring)
    End Sub

    Public Sub StoreSingleHistoricalIndexImage(ByVal image As Domain.HistoricalIndexImage)
        Me.Insert(Of Integer)(Me.query, Me.parameters(image))
    End Sub

    Public Overrides Sub StoreHistoricalIndexImage(ByVal image As Domain.HistoricalIndexImage)
        StoreSingleHistoricalIndexImage(image)
    End Sub

    ''' <summary>
    ''' Runs one INSERT per image, with no transaction opened here, so images are written in the
    ''' order the enumeration yields them.
    ''' </summary>
    Public Overrides Sub StoreHistoricalIndexImages(ByVal images As System.Collections.Generic.IEnumerable(Of Domain.HistoricalIndexImage))
        For Each image In images
            Me.Insert(Of Integer)(Me.query, Me.parameters(image))
        Next
    End Sub

    Private Function parameters(ByVal image As Domain.HistoricalIndexImage) As List(Of IDbDataParameter)
        'Add the parameters for the image
        Dim Params As New List(Of IDbDataParameter)
        Params.Add(New Parameter("@HistoricalIndexListingID", image.HistoricalIndexListingID))
        Params.Add(New Parameter("@RelativePath", image.RelativePath))
        Params.Add(New Parameter("@FileName", image.FileName))
        Params.Add(New Parameter("@PageNumber", image.PageNumber))

        Return Params
    End Function

    Public Function query() As String
        Return "INSERT INTO HistoricalIndexImages (HistoricalIndexListingID, RelativePath, FileName, PageNumber) VALUES " & _
            "(@HistoricalIndexListingID, @RelativePath, @FileName, @PageNumber)"
    End Function
End Class
End Namespace
