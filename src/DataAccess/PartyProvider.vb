' Inserts Party objects into the Parties table through the Insert helper inherited from
' APartyProvider, once per party, binding DocumentID, PartyName, PartyType and SortOrder from
' parameters.
Imports ConversionStorage.Domain

Namespace DataAccess
Public Class PartyProvider : Inherits APartyProvider
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Private Sub StoreSingleParty(party As Party)
        ' The same INSERT text is written out again in StoreParties, so both copies must change
        ' together.
        Insert(Of Integer)("INSERT INTO Parties (DocID, PartyName, PartyType, SortOrder) VALUES (@DocID, @PartyName, @PartyType, @SortOrder)", parameters(party))
    End Sub

    Public Overrides Sub StoreParty(party As Domain.Party)
        StoreSingleParty(party)
    End Sub

    Public Overrides Sub StoreParties(parties As System.Collections.Generic.IEnumerable(Of Domain.Party))
        For Each p As Party In parties
            Insert(Of Integer)("INSERT INTO Parties (DocID, PartyName, PartyType, SortOrder) VALUES (@DocID, @PartyName, @PartyType, @SortOrder)", parameters(p))
        Next
    End Sub

    Private Function parameters(party As Party) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@DocID", party.DocumentID))
        params.Add(New Parameter("@PartyName", party.PartyName))
        params.Add(New Parameter("@PartyType", party.PartyType))
        params.Add(New Parameter("@SortOrder", party.SortOrder))
        Return params
    End Function


End Class
End Namespace
