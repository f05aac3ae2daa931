' Writes Subdivision objects into the Subdivisions table with one INSERT per object, using the
' Insert helper inherited from ASubdivisionProvider. StoreSubdivision and StoreSubdivisions both
' pair the statement text from tSql with a fresh parameter list from parameters for each
' subdivision. Adding or renaming a column therefore means changing both the SQL text and the
' parameter list.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports ConversionStorage.Domain

Namespace DataAccess
    Public Class SubdivisionProvider
        Inherits ASubdivisionProvider

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Private Sub StoreSingleSubdivision(ByVal subdiv As Subdivision)
            ' This is the single-object path. StoreSubdivisions repeats the same Insert call
            ' inline for each item rather than calling this method.
            Me.Insert(Of Integer)(tSql, parameters(subdiv))
        End Sub

        Public Overrides Sub StoreSubdivision(ByVal subdiv As Subdivision)
            StoreSingleSubdivision(subdiv)
        End Sub

        Public Overrides Sub StoreSubdivisions(ByVal subdivs As System.Collections.Generic.IEnumerable(Of Domain.Subdivision))
            ' Each subdivision is sent as its own statement, and an empty sequence sends nothing.
            For Each subdiv In subdivs
                Me.Insert(Of Integer)(tSql, parameters(subdiv))
            Next
        End Sub

        Private Function parameters(ByVal subdiv As Subdivision) As List(Of System.Data.IDbDataParameter)
            Dim params As New List(Of System.Data.IDbDataParameter)
            params.Add(New Parameter("@SubdivisionName", subdiv.Name))
            params.Add(New Parameter("@SubCode", subdiv.Code))
            ' A missing or non-positive CityID is sent as SQL NULL instead of the number, so 0 or
            ' a negative id never reaches the column. For example, CityID = 0 gives NULL, Nothing
            ' gives NULL, and 7 gives 7.
            params.Add(New Parameter("@CityID", System.Data.DbType.Int32, If(Not subdiv.CityID.HasValue OrElse subdiv.CityID.Value <= 0, SqlInt32.Null, CType(subdiv.CityID.Value, SqlInt32))))
            params.Add(New Parameter("@Description", subdiv.Description))
            params.Add(New Parameter("@Twp", subdiv.Twp))
            params.Add(New Parameter("@Rge", subdiv.Rge))
            params.Add(New Parameter("@Sec", subdiv.Sec))
            params.Add(New Parameter("@Condo", subdiv.Condo))
            params.Add(New Parameter("@Notes", subdiv.Notes))
            ' JurisdictionID follows the same rule as CityID: Nothing or any value of 0 or less
            ' becomes SQL NULL.
            params.Add(New Parameter("@JurisdictionID", System.Data.DbType.Int32, If(Not subdiv.JurisdictionID.HasValue OrElse subdiv.JurisdictionID.Value <= 0, SqlInt32.Null, CType(subdiv.JurisdictionID.Value, SqlInt32))))
            Return params
        End Function

        ''' <summary>
        ''' The placeholder names in this text must match the names added in parameters. Their order
        ''' here differs from the order in which parameters adds them.
        ''' </summary>
        Public Function tSql() As String
            Return "INSERT INTO Subdivisions (SubdivisionName, SubCode, CityID, Description, Notes, Twp, Rge, Sec, Condo, JurisdictionID) VALUES (@SubdivisionName, @SubCode, @CityID, @Description, @Notes, @Twp, @Rge, @Sec, @Condo, @JurisdictionID)"
        End Function
    End Class
End Namespace
