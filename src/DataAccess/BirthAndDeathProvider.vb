Namespace DataAccess
    ''' <summary>
    ''' Writes birth and death records to the BirthAndDeath table, a column per field.
    ''' </summary>
    Public Class BirthAndDeathProvider
        Inherits ABirthAndDeathProvider

        ''' <summary>
        ''' The connection string is passed on unchanged.
        ''' </summary>
        Public Sub New(ByVal connectionstring As String)
            MyBase.New(connectionstring)
        End Sub

        Public Overrides Sub StoreBirthAndDeath(ByVal record As Domain.BirthAndDeath)
            ' The Integer that Insert returns is dropped, so a caller cannot learn the new row's
            ' ID from here.
            Me.Insert(Of Integer)(tSql, parameters(record))
        End Sub

        ''' <summary>
        ''' Runs one Insert per record, in enumeration order. An empty sequence inserts nothing.
        ''' </summary>
        Public Overrides Sub StoreBirthAndDeaths(ByVal records As System.Collections.Generic.IEnumerable(Of Domain.BirthAndDeath))
            ' A record that fails stops the loop with its exception: records before it have
            ' already been sent, and later ones never are.
            For Each record In records
                Me.Insert(Of Integer)(tSql, parameters(record))
            Next
        End Sub

        ''' <summary>
        ''' A date that was never set goes out as NULL.
        ''' </summary>
        Private Function parameters(ByVal record As Domain.BirthAndDeath) As List(Of IDbDataParameter)
            ' Every value goes through Parameter's two-argument constructor, so no DbType is set
            ' and the provider infers each type from the value; Nothing strings go out as DBNull
            ' too.
            Dim params As New List(Of IDbDataParameter)
            params.Add(New Parameter("@DocID", record.DocID))
            params.Add(New Parameter("@Mother", record.Mother))
            params.Add(New Parameter("@Father", record.Father))
            params.Add(New Parameter("@Gender", record.Gender))
            ' SSN is passed as held, with no formatting or checks.
            params.Add(New Parameter("@SSN", record.SSN))
            params.Add(New Parameter("@BirthDate", record.BirthDate))
            params.Add(New Parameter("@DeathDate", record.DeathDate))
            params.Add(New Parameter("@City", record.City))
            params.Add(New Parameter("@County", record.County))
            ' RecordType is sent as held; this class does not check its value.
            params.Add(New Parameter("@RecordType", record.RecordType))
            params.Add(New Parameter("@FirstName", record.FirstName))
            params.Add(New Parameter("@MiddleName", record.MiddleName))
            params.Add(New Parameter("@LastName", record.LastName))
            params.Add(New Parameter("@PlaceOfDeath", record.PlaceOfDeath))
            params.Add(New Parameter("@Cemetery", record.Cemetery))
            params.Add(New Parameter("@Suffix", record.Suffix))
            params.Add(New Parameter("@Plot", record.Plot))
            params.Add(New Parameter("@Informant", record.Informant))
            Return params
        End Function

        ''' <summary>
        ''' Lists 18 columns and 18 @ names, one for each Parameter built in parameters; adding a
        ''' field needs a change in both places, since a value pairs with its column only through
        ''' the @ name.
        ''' </summary>
        Public Function tSql() As String
            Return "INSERT INTO BirthAndDeath (DocID, Mother, Father, Gender, SSN, BirthDate, DeathDate, City, County, RecordType, FirstName, MiddleName, LastName, PlaceOfDeath, Cemetery, Suffix, Plot, Informant) " & _
                "VALUES (@DocID, @Mother, @Father, @Gender, @SSN, @BirthDate, @DeathDate, @City, @County, @RecordType, @FirstName, @MiddleName, @LastName, @PlaceOfDeath, @Cemetery, @Suffix, @Plot, @Informant)"
        End Function
    End Class
End Namespace
