' Maps rows of the MarriagePartyParents table to and from Domain.MarriagePartyParent objects.
' Reads go through the inherited GetSingleItemQuery, with MarriagePartyParentCreator as the
' callback that turns a row into an object. Writes build one parameter list with parameters and
' pass it either to Update with inline UPDATE text or to Insert with the INSERT text from tsql.
' The same list serves both statements, so @ParentID is also supplied to the INSERT, which never
' references it.
Namespace DataAccess
Public Class MarriagePartyParentProvider
    Inherits AMarriagePartyParentProvider

    ''' <summary>
    ''' The connection string goes only to the base class; this class keeps no fields of its own.
    ''' </summary>
    Sub New(ByVal connectionstring As String)
        MyBase.New(connectionstring)
    End Sub

    ''' <summary>
    ''' Both keys are integers written straight into the query text, so partyId 12 and typ 1 give
    ''' "... WHERE  PartyId = 12 AND Type = 1".
    ''' </summary>
    Public Overrides Function GetMarriagePartyParent(ByVal partyId As Integer, ByVal typ As Integer) As Domain.MarriagePartyParent
        Return GetSingleItemQuery(Of Domain.MarriagePartyParent)("SELECT * FROM MarriagePartyParents WHERE " & _
                                  " PartyId = " & partyId & " AND Type = " & typ, _
                                  AddressOf MarriagePartyParentCreator)

    End Function

    ''' <summary>
    ''' The row is matched on ParentID, so the object's ID must already hold the stored key. Every
    ''' other column, including PartyID and Type, is overwritten from the object.
    ''' </summary>
    Public Overrides Sub UpdateMarriagePartyParent(ByVal marriagepartyParent As Domain.MarriagePartyParent)
        Update("UPDATE MarriagePartyParents " & _
               " SET PartyID = @PartyID, FirstName = @FirstName, MiddleName = @MiddleName, LastName = @LastName, FullName =  @FullName, City = @City, State = @State, Type = @Type, Location = @Location, POB = @POB, MaidenName = @MaidenName, Address = @Address, Zip = @Zip WHERE ParentID = @ParentID", _
               parameters(marriagepartyParent))
    End Sub

    ''' <summary>
    ''' Parents are inserted one at a time, each with its own Insert call in sequence order. An
    ''' empty sequence issues no statement. Nothing Insert returns is assigned back, so the objects'
    ''' ID values are left as they were.
    ''' </summary>
    Public Overrides Sub StoreMarriagePartyParents(ByVal marriagepartyparents As System.Collections.Generic.IEnumerable(Of Domain.MarriagePartyParent))
        For Each marriagepartyparent As Domain.MarriagePartyParent In marriagepartyparents
            Insert(Of Integer)(tsql, parameters(marriagepartyparent))
        Next
    End Sub

    ''' <summary>
    ''' Runs the same single-row insert that StoreMarriagePartyParents performs for each item.
    ''' </summary>
    Public Overrides Sub StoreMarriagePartyParent(ByVal marriagePartyParent As Domain.MarriagePartyParent)
        StoreSingleMarriagePartyParent(marriagePartyParent)
    End Sub

    Private Sub StoreSingleMarriagePartyParent(ByVal marriagepartyparent As Domain.MarriagePartyParent)
        Insert(Of Integer)(tsql, parameters(marriagepartyparent))
    End Sub

    ''' <summary>
    ''' Both UPDATE and INSERT use this list, so any new column needs its parameter added here as
    ''' well as in those statement texts.
    ''' </summary>
    Private Function parameters(ByVal marriagepartyparent As Domain.MarriagePartyParent) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
        Dim paras As New System.Collections.Generic.List(Of System.Data.IDbDataParameter)

        paras.Add(New Parameter("@ParentID", marriagepartyparent.ID))
        paras.Add(New Parameter("@PartyID", marriagepartyparent.PartyID))
        paras.Add(New Parameter("@FirstName", marriagepartyparent.FirstName))
        paras.Add(New Parameter("@MiddleName", marriagepartyparent.MiddleName))
        paras.Add(New Parameter("@LastName", marriagepartyparent.LastName))
        paras.Add(New Parameter("@FullName", marriagepartyparent.FullName))
        paras.Add(New Parameter("@City", marriagepartyparent.City))
        ' A State or POB without a value is sent as SqlInt32.Null so the column receives a
        ' database NULL. For example, POB = Nothing writes NULL, while POB = 3 writes 3.
        paras.Add(New Parameter("@State", _
                                If(marriagepartyparent.State.HasValue, _
                                   marriagepartyparent.State.Value, _
                                   SqlTypes.SqlInt32.Null)))
        paras.Add(New Parameter("@Type", marriagepartyparent.Type))
        paras.Add(New Parameter("@Location", marriagepartyparent.Location))
        paras.Add(New Parameter("@MaidenName", marriagepartyparent.MaidenName))
        paras.Add(New Parameter("@POB", _
                                If(marriagepartyparent.POB.HasValue, _
                                   marriagepartyparent.POB.Value, _
                                    SqlTypes.SqlInt32.Null)))
        paras.Add(New Parameter("@Address", marriagepartyparent.Address))
        paras.Add(New Parameter("@Zip", marriagepartyparent.Zip))

        Return paras

    End Function

    ''' <summary>
    ''' ParentID is left out of the column list, so this statement does not set the key.
    ''' </summary>
    Public Function tsql() As String
        Return ("INSERT INTO MarriagePartyParents " & _
                "(PartyID, FirstName, MiddleName, LastName, FullName, City, State, Type, Location, POB, MaidenName, Address, Zip) " & _
                "VALUES (@PartyID, @FirstName, @MiddleName, @LastName, @FullName, @City, @State, @Type, @Location, @POB, @MaidenName, @Address, @Zip)")
    End Function

    ''' <summary>
    ''' Text columns are concatenated with "" so that a NULL becomes an empty string rather than
    ''' DBNull. PartyID, Type and ParentID go through CInt directly, so those columns are expected
    ''' to hold values.
    ''' </summary>
    Private Function MarriagePartyParentCreator(ByVal reader As System.Data.IDataReader) As Object
        Dim marriagepartyparent As New Domain.MarriagePartyParent
        Dim partyid = CInt(reader("PartyID"))
        Dim firstname = CStr(reader("FirstName") & "")
        Dim middlename = CStr(reader("MiddleName") & "")
        Dim lastname = CStr(reader("LastName") & "")
        Dim fullname = CStr(reader("FullName") & "")
        Dim city = CStr(reader("City") & "")
        Dim state As Integer? = Nothing
        ' State and POB stay Nothing when the column is NULL, which keeps the distinction that
        ' parameters turns back into SqlInt32.Null on the next write.
        If Not IsDBNull(reader("State")) Then state = reader("State")
        Dim pob As Integer? = Nothing
        If Not IsDBNull(reader("POB")) Then pob = reader("POB")
        Dim typ = CInt(reader("Type"))
        Dim id = CInt(reader("ParentID"))
        Dim loc = CStr(reader("Location") & "")
        Dim address = CStr(reader("Address") & "")
        Dim zip = CStr(reader("Zip") & "")
        Dim maiden = CStr(reader("MaidenName") & "")

        marriagepartyparent.PartyID = partyid
        marriagepartyparent.FirstName = firstname
        marriagepartyparent.MiddleName = middlename
        marriagepartyparent.LastName = lastname
        marriagepartyparent.FullName = fullname
        marriagepartyparent.City = city
        marriagepartyparent.State = state
        marriagepartyparent.POB = pob
        marriagepartyparent.Type = typ
        marriagepartyparent.ID = id
        marriagepartyparent.Location = loc
        marriagepartyparent.Address = address
        marriagepartyparent.Zip = zip
        marriagepartyparent.MaidenName = maiden

        Return marriagepartyparent
    End Function
End Class
End Namespace
