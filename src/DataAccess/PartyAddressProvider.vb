' Inserts PartyAddress objects into the PartYAddresses table through the Insert helper inherited
' from APartyAddressProvider; the batch and single store paths both send the tSql text with the
' values built by parameters.
Imports ConversionStorage.Domain

Namespace DataAccess
Public Class PartyAddressProvider : Inherits APartyAddressProvider
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    ''' <summary>
    ''' Makes one Insert call per address, in enumeration order; an empty sequence issues no
    ''' statement.
    ''' </summary>
    Public Overrides Sub StorePartyAddresses(addresses As System.Collections.Generic.IEnumerable(Of Domain.PartyAddress))
        For Each address As PartyAddress In addresses
            Insert(Of Integer)(tSql, parameters(address))
        Next
    End Sub

    Private Sub StoreSingleAddress(address As PartyAddress)
        Insert(Of Integer)(tSql, parameters(address))
    End Sub

    Public Overrides Sub StorePartyAddress(address As Domain.PartyAddress)
        StoreSingleAddress(address)
    End Sub

    ''' <summary>
    ''' Supplies exactly the six placeholders that tSql names, so a column added to one must be
    ''' added to the other.
    ''' </summary>
    Private Function parameters(address As PartyAddress) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@PartyID", address.PartyID))
        params.Add(New Parameter("@Address1", address.Address1))
        params.Add(New Parameter("@Address2", address.Address2))
        params.Add(New Parameter("@City", address.City))
        params.Add(New Parameter("@State", address.State))
        params.Add(New Parameter("@Zip", address.Zip))
        Return params
    End Function

    Public Function tSql() As String
        Return "INSERT INTO PartYAddresses (PartyID, Address1, Address2, City, State, Zip) VALUES (@PartyID, @Address1, @Address2, @City, @State, @Zip)"
    End Function

End Class
End Namespace
