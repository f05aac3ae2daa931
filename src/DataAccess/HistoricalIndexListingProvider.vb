' Writes historical index listing records into the HistoricalIndexListings table, one INSERT per
' record. The single and the batch store methods both pair the fixed statement from query with the
' named values built by parameters and pass them to the inherited Insert. Adding a column means
' editing both methods together.
Namespace DataAccess
  Public Class HistoricalIndexListingProvider
    Inherits AHistoricalIndexListingProvider

    Public Sub New(ByVal connectionstring As String)
      MyBase.New(connectionstring)
    End Sub

    Public Sub StoreSingleHistoricalIndexListing(ByVal listing As ConversionStorage.Domain.HistoricalIndexListing)
      Me.Insert(Of Integer)(query, parameters(listing))
    End Sub

    Public Overrides Sub StoreHistoricalIndexListing(ByVal listing As ConversionStorage.Domain.HistoricalIndexListing)
      StoreSingleHistoricalIndexListing(listing)
    End Sub

    ''' <summary>
    ''' Inserts each listing on its own, in enumeration order; an empty sequence runs no statement.
    ''' </summary>
    Public Overrides Sub StoreHistoricalIndexListings(ByVal listings As System.Collections.Generic.IEnumerable(Of ConversionStorage.Domain.HistoricalIndexListing))
      For Each listing In listings
        Me.Insert(Of Integer)(query, parameters(listing))
      Next
    End Sub

    Private Function parameters(ByVal historicalIndexListng As Domain.HistoricalIndexListing) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
      Dim params As New System.Collections.Generic.List(Of System.Data.IDbDataParameter)

      params.Add(New Parameter("@Name", historicalIndexListng.Name))
      ' Only a positive ParentID is written, and 0 or a negative value is sent as database NULL;
      ' for example, ParentID 3 stores 3 and ParentID 0 stores NULL.
      params.Add(New Parameter("@ParentID", DbType.Int32, If(historicalIndexListng.ParentID.Value > 0, historicalIndexListng.ParentID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@Restricted", historicalIndexListng.Restricted))

      Return params
    End Function

    Public Function query() As String
      Return "INSERT INTO HistoricalIndexListings (Name, ParentID, Restricted) VALUES (@Name, @ParentID, @Restricted)"
    End Function
  End Class
End Namespace
