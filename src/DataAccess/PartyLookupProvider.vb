' Inserts PartyLookup rows into the PartyLookups table, with StorePartyLookup and
' StorePartyLookups both sending tSql's text and the seven values from parameters through the
' Insert helper inherited from APartyLookupProvider.
Imports ConversionStorage.Domain
Namespace DataAccess
Public Class PartyLookupProvider : Inherits APartyLookupProvider
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Private Sub StoreSinglePartyLookup(plu As PartyLookup)
        Insert(Of Integer)(tSql, parameters(plu))
    End Sub

    Public Overrides Sub StorePartyLookup(partylookup As Domain.PartyLookup)
        StoreSinglePartyLookup(partylookup)
    End Sub

    ''' <summary>
    ''' Inserts each lookup separately, in enumeration order; an empty sequence sends nothing.
    ''' tSql() here and tSql without parentheses in StoreSinglePartyLookup are the same call in
    ''' Visual Basic.
    ''' </summary>
    Public Overrides Sub StorePartyLookups(partylookups As System.Collections.Generic.IEnumerable(Of Domain.PartyLookup))
        For Each plu As PartyLookup In partylookups
            Insert(Of Integer)(tSql(), parameters(plu))
        Next
    End Sub

    ''' <summary>
    ''' Builds one parameter per placeholder in tSql's VALUES list, seven in all, and the names must
    ''' stay identical to those placeholders.
    ''' </summary>
    Private Function parameters(partylookup As PartyLookup) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)

        params.Add(New Parameter("@PartyName", partylookup.PartyName))
        params.Add(New Parameter("@Address1", partylookup.Address1))
        params.Add(New Parameter("@Address2", partylookup.Address2))
        params.Add(New Parameter("@City", partylookup.City))
        params.Add(New Parameter("@State", partylookup.State))
        params.Add(New Parameter("@Zip", partylookup.Zip))
        params.Add(New Parameter("@PartyCode", partylookup.PartyCode))
        Return params
    End Function

    Public Function tSql() As String
        Return "INSERT INTO PartyLookups (PartyName, Address1, Address2, City, State, Zip, PartyCode) VALUES (@PartyName, @Address1, @Address2, @City, @State, @Zip, @PartyCode)"
    End Function

End Class
End Namespace
