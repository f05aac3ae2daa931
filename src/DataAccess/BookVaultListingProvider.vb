' Writes each book vault listing by running one fixed INSERT with four named values. query gives
' the SQL, and parameters gives values whose names must match its @ placeholders.
Namespace DataAccess
    ''' <summary>
    ''' Writes book vault listings to the BookVaultListings table.
    ''' </summary>
    Public Class BookVaultListingProvider
        Inherits ABookVaultListingProvider

        Public Sub New(ByVal connectionstring As String)
            MyBase.New(connectionstring)
        End Sub

        Public Overrides Sub StoreBookVaultListing(ByVal listing As Domain.BookVaultListing)
            ' The Integer that Insert returns is thrown away, so callers never learn the new row's
            ' key.
            Me.Insert(Of Integer)(query, parameters(listing))
        End Sub

        Public Overrides Sub StoreBookVaultListings(ByVal listings As System.Collections.Generic.IEnumerable(Of Domain.BookVaultListing))
            ' Each listing gets its own Insert call, so an empty sequence writes nothing, and a
            ' failure ends the loop after earlier listings were already sent.
            For Each listing In listings
                Me.Insert(Of Integer)(query, parameters(listing))
            Next
        End Sub

        Private Function parameters(ByVal listing As Domain.BookVaultListing) As List(Of IDbDataParameter)
            Dim params As New List(Of IDbDataParameter)
            ' These parameters carry no DbType, so the provider takes each type from the value
            ' itself.
            params.Add(New Parameter("@Name", listing.Name))
            ' A listing with no ParentID goes out as NULL.
            params.Add(New Parameter("@ParentID", listing.ParentID))
            params.Add(New Parameter("@Restricted", listing.Restricted))
            params.Add(New Parameter("@Active", listing.Active))
            Return params
        End Function

        Public Function query() As String
            Return "INSERT INTO BookVaultListings (Name, ParentID, Restricted, Active) VALUES (@Name, @ParentID, @Restricted, @Active)"
        End Function
    End Class
End Namespace
