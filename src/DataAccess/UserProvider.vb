' Inserts User objects into the Users table through the Insert helper inherited from
' AUserProvider, one row per user. StoreUser and StoreUsers both combine the statement text from
' tSql with a parameter list from parameters. The two must list the same nine names.
Imports ConversionStorage.Domain
Imports System.Data.SqlClient

Namespace DataAccess
Public Class UserProvider
    Inherits AUserProvider

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Private Sub StoreSingleUser(ByVal user As User)
        ' This is the single-user path; StoreUsers repeats the same call inline for each user.
        Me.Insert(Of Integer)(tSql, parameters(user))
    End Sub

    Public Overrides Sub StoreUser(ByVal user As Domain.User)
        StoreSingleUser(user)
    End Sub

    Public Overrides Sub StoreUsers(ByVal users As System.Collections.Generic.IEnumerable(Of Domain.User))
        ' Each user becomes its own statement, and an empty sequence inserts nothing.
        For Each user In users
            Me.Insert(Of Integer)(tSql, parameters(user))
        Next
    End Sub

    ''' <summary>
    ''' Values go in unchanged, including CashDrawerID; no zero-to-NULL rule is applied here as in
    ''' SubdivisionProvider.
    ''' </summary>
    Private Function parameters(ByVal user As User) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@UserName", user.UserName))
        params.Add(New Parameter("@FullName", user.FullName))
        params.Add(New Parameter("@Password", user.Password))
        params.Add(New Parameter("@CashDrawerID", user.CashDrawerID))
        params.Add(New Parameter("@Active", user.Active))
        params.Add(New Parameter("@Internal", user.Internal))
        params.Add(New Parameter("@RequireReceiptLogin", user.RequireReceiptLogin))
        params.Add(New Parameter("@WorkflowEnabled", user.WorkflowEnabled))
        params.Add(New Parameter("@LockDeptFilter", user.LockDeptFilter))
        Return params
    End Function

    ''' <summary>
    ''' Public, so callers can read the statement text. Its placeholder list and the names in
    ''' parameters must stay identical.
    ''' </summary>
    Public Function tSql() As String
        Return "INSERT INTO Users (UserName, FullName, Password, CashDrawerID, Active, Internal, RequireReceiptLogin, WorkflowEnabled, LockDeptFilter) VALUES (@UserName, @FullName, @Password, @CashDrawerID, @Active, @Internal, @RequireReceiptLogin, @WorkflowEnabled, @LockDeptFilter)"
    End Function
End Class
End Namespace
