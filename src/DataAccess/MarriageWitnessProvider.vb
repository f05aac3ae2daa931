' Reads, inserts and updates rows of the MarriageWitnesses table for MarriageWitness objects,
' using query helpers inherited from AMarriageWitnessProvider, which is given the connection
' string. Both store methods send the INSERT text from tSql with the list built by parameters,
' making one Insert call per witness. UpdateMarriageWitness reuses that same list with its own
' UPDATE. GetMarriageWitness builds its SELECT as literal text and hands each row to
' MarriageWitnessCreator, which fills in WitnessID so the result can later be passed to
' UpdateMarriageWitness.
Imports ConversionStorage.Domain
Namespace DataAccess
Public Class MarriageWitnessProvider : Inherits AMarriageWitnessProvider
    Public Sub New(ByVal connectionstring As String)
        MyBase.New(connectionstring)
    End Sub

    ''' <summary>
    ''' Each witness gets its own Insert call, in enumeration order; an empty sequence sends no
    ''' statement, and the loop opens no transaction of its own.
    ''' </summary>
    Public Overrides Sub StoreMarriageWitnesses(marriagewitnesses As System.Collections.Generic.IEnumerable(Of Domain.MarriageWitness))
        For Each m As MarriageWitness In marriagewitnesses
            Insert(Of Integer)(tSql, parameters(m))
        Next
    End Sub

    ''' <summary>
    ''' A typ above zero narrows the match to that Type, so typ = 2 appends " AND Type = 2"; the
    ''' default 0, or any negative value, matches by license and name alone. Single quotes in name
    ''' are doubled before it is placed in the string literal, so a'b is sent as 'a''b'.
    ''' </summary>
    Public Overrides Function GetMarriageWitness(licId As Integer, name As String, Optional ByVal typ As Integer = 0) As Domain.MarriageWitness
        If typ > 0 Then
            Return GetSingleItemQuery(Of MarriageWitness)("SELECT * FROM MarriageWitnesses WHERE LicenseID = " & licId & " AND Name = '" & Replace(name, "'", "''") & "' AND Type = " & typ, AddressOf MarriageWitnessCreator)
        Else
            Return GetSingleItemQuery(Of MarriageWitness)("SELECT * FROM MarriageWitnesses WHERE LicenseID = " & licId & " AND Name = '" & Replace(name, "'", "''") & "'", AddressOf MarriageWitnessCreator)
        End If
    End Function

    Public Overrides Sub UpdateMarriageWitness(marriagewitness As Domain.MarriageWitness)
        ' The row is found by @WitnessID, so the witness must carry the ID that
        ' MarriageWitnessCreator read; every listed column is overwritten, including ones the
        ' caller left empty.
        Update("UPDATE MarriageWitnesses SET LicenseID = @LicenseID, Name = @Name, City = @City, County = @County, State = @State, FirstName = @FirstName, LastName = @LastName, Title =  @Title, Street = @Street, Zip = @Zip, Type = @Type, CredentialsRecorded = @CredentialsRecorded, TelephoneNumber = @TelephoneNumber WHERE WitnessID = @WitnessID", parameters(marriagewitness))
    End Sub

    Public Overrides Sub StoreMarriageWitness(marriagewitness As Domain.MarriageWitness)
        StoreSingleMarriageWitness(marriagewitness)
    End Sub

    Private Sub StoreSingleMarriageWitness(marriageWitness As MarriageWitness)
        Insert(Of Integer)(tSql, parameters(marriageWitness))
    End Sub

    Private Function parameters(marriagewitness As MarriageWitness) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@WitnessID", marriagewitness.ID))
        params.Add(New Parameter("@LicenseID", marriagewitness.LicenseID))
        params.Add(New Parameter("@Name", marriagewitness.Name))
        params.Add(New Parameter("@City", marriagewitness.City))
        params.Add(New Parameter("@State", marriagewitness.State))
        params.Add(New Parameter("@County", marriagewitness.County))
        params.Add(New Parameter("@FirstName", marriagewitness.FirstName))
        params.Add(New Parameter("@LastName", marriagewitness.LastName))
        params.Add(New Parameter("@Title", marriagewitness.Title))
        params.Add(New Parameter("@Street", marriagewitness.Street))
        params.Add(New Parameter("@Zip", marriagewitness.Zip))
        params.Add(New Parameter("@Type", marriagewitness.Type))
        params.Add(New Parameter("@CredentialsRecorded", marriagewitness.CredentialsRecorded))
        params.Add(New Parameter("@TelephoneNumber", marriagewitness.TelephoneNumber))
        Return params
    End Function

    ''' <summary>
    ''' No WitnessID column is listed, so this statement does not write the ID held on the object.
    ''' </summary>
    Private Function tSql() As String
        Return "INSERT INTO MarriageWitnesses (LicenseID, Name, City, County, State, FirstName, LastName, Title, Street, Zip, Type, CredentialsRecorded, TelephoneNumber ) VALUES (@LicenseID, @Name, @City, @County, @State, @FirstName, @LastName, @Title, @Street, @Zip, @Type, @CredentialsRecorded, @TelephoneNumber)"
    End Function

    ''' <summary>
    ''' Maps one reader row to a MarriageWitness, its WitnessID included, so that an update of it
    ''' finds its row.
    ''' </summary>
    Private Function MarriageWitnessCreator(ByVal reader As System.Data.IDataReader) As Object
        Dim witness As New MarriageWitness
        ' WitnessID and LicenseID are converted to Integer with no DBNull check, so a null in
        ' either column makes the conversion throw instead of giving zero.
        Dim nWitnessID As Integer = reader.Item("WitnessID")
        Dim nLicenseID As Integer = reader.Item("LicenseID")
        ' Concatenating with an empty string turns a DBNull column into "", so text fields on the
        ' returned witness are never Nothing.
        Dim nName As String = reader.Item("Name") & ""
        Dim nCity As String = reader.Item("City") & ""
        Dim nCounty As String = reader.Item("County") & ""

        ' Unlike the text columns, State and Type stay Nothing when the column is DBNull, so a
        ' missing value stays distinct from zero.
        Dim nState As Nullable(Of Integer) = Nothing
        If Not IsDBNull(reader.Item("State")) Then
            nState = reader.Item("State")
        End If

        Dim nType As Nullable(Of Integer) = Nothing
        If Not IsDBNull(reader.Item("Type")) Then
            nType = reader.Item("Type")
        End If

        Dim nFirstName As String = reader.Item("FirstName") & ""
        Dim nLastName As String = reader.Item("LastName") & ""
        Dim nTitle As String = reader.Item("Title") & ""
        Dim nStreet As String = reader.Item("Street") & ""
        Dim nZip As String = reader.Item("Zip") & ""
        Dim nCredentialsRecorded As String = reader.Item("CredentialsRecorded") & ""
        Dim nTelephoneNumber As String = reader.Item("TelephoneNumber") & ""

        witness.ID = nWitnessID
        witness.LicenseID = nLicenseID
        witness.Name = nName
        witness.City = nCity
        witness.County = nCounty
        witness.State = nState
        witness.Type = nType
        witness.FirstName = nFirstName
        witness.LastName = nLastName
        witness.Title = nTitle
        witness.Street = nStreet
        witness.Zip = nZip
        witness.CredentialsRecorded = nCredentialsRecorded
        witness.TelephoneNumber = nTelephoneNumber
        Return witness
    End Function

End Class
End Namespace
