' Reads a Receipt by its receipt number and inserts receipts into the Receipts table, using
' helpers inherited from AReceiptProvider. StoreReceipt and StoreReceipts both send tSql's INSERT
' with the list from parameters, making one Insert call per receipt. parameters turns nullable
' dates and IDs into SQL nulls, so missing values reach the database as NULL.
Imports ConversionStorage.Domain
Namespace DataAccess
Public Class ReceiptProvider : Inherits AReceiptProvider
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub
    ''' <summary>
    ''' The code is placed inside a string literal with each single quote doubled, so a code a'1 is
    ''' matched as 'a''1'; unlike the witness lookup, no row-mapping delegate is passed here.
    ''' </summary>
    Public Overrides Function GetReceiptByCode(code As String) As Domain.Receipt
        Return GetSingleItemQuery(Of Receipt)("SELECT * FROM Receipts WHERE ReceiptNumber = '" & Replace(code, "'", "''") & "'")
    End Function

    Private Sub StoreSingleReceipt(receipt As Receipt)
        Insert(Of Integer)(tSql, parameters(receipt))
    End Sub

    Public Overrides Sub StoreReceipt(receipt As Domain.Receipt)
        StoreSingleReceipt(receipt)
    End Sub

    Public Overrides Sub StoreReceipts(receipts As System.Collections.Generic.IEnumerable(Of Domain.Receipt))
        ' Each receipt gets its own Insert call, in enumeration order; an empty sequence sends no
        ' statement.
        For Each rct As Receipt In receipts
            Insert(Of Integer)(tSql, parameters(rct))
        Next
    End Sub

    Private Function parameters(receipt As Receipt) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@ReceiptID", receipt.ReceiptID))
        params.Add(New Parameter("@CashDrawerID", receipt.CashDrawerID))
        params.Add(New Parameter("@ReceiptNumber", receipt.ReceiptNumber))
        params.Add(New Parameter("@Type", receipt.ReceiptType))
        params.Add(New Parameter("@UserID", receipt.UserID))
        ' A missing ReceiptDateTime becomes SqlDateTime.Null, sent with DbType.DateTime; a present
        ' value is converted to SqlDateTime, and that conversion throws for a DateTime outside the
        ' range SqlDateTime can hold.
        params.Add(New Parameter("@ReceiptDateTime", DbType.DateTime, If(receipt.ReceiptDateTime.HasValue, CType(receipt.ReceiptDateTime.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        params.Add(New Parameter("@Memo", receipt.Memo))
        params.Add(New Parameter("@CustomerID", receipt.CustomeriD))
        params.Add(New Parameter("@CustomerName", receipt.CustomerName))
        params.Add(New Parameter("@CustAdd1", receipt.CustomerAdd1))
        params.Add(New Parameter("@CustAdd2", receipt.CustomerAdd2))
        params.Add(New Parameter("@CustCity", receipt.CustomerCity))
        params.Add(New Parameter("@CustState", receipt.CustomerState))
        params.Add(New Parameter("@CustZip", receipt.CustomerZip))
        params.Add(New Parameter("@ReturnName", receipt.ReturnName))
        params.Add(New Parameter("@ReturnAdd1", receipt.ReturnAdd1))
        params.Add(New Parameter("@ReturnAdd2", receipt.ReturnAdd2))
        params.Add(New Parameter("@ReturnCity", receipt.ReturnCity))
        params.Add(New Parameter("@ReturnState", receipt.ReturnState))
        params.Add(New Parameter("@ReturnZip", receipt.ReturnZip))
        params.Add(New Parameter("@Void", receipt.Void))
        params.Add(New Parameter("@Printed", receipt.Printed))
        params.Add(New Parameter("@Changed", receipt.Changed))
        params.Add(New Parameter("@CreateDateTime", DbType.DateTime, If(receipt.CreateDateTime.HasValue, CType(receipt.CreateDateTime.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        params.Add(New Parameter("@eRecorded", receipt.eRecorded))
        ' eVendorID and ePackageID are nullable, so an absent value is sent as SqlInt32.Null
        ' rather than zero.
        params.Add(New Parameter("@eVendorID", If(receipt.eVendorID.HasValue, CType(receipt.eVendorID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        params.Add(New Parameter("@ePackageID", If(receipt.ePackageID.HasValue, CType(receipt.ePackageID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        Return params
    End Function

    Public Function tSql() As String
        Return "INSERT INTO Receipts (CashDrawerID, ReceiptNumber, Type, UserID, ReceiptDateTime, Memo, CustomerID, CustomerName, CustomerAdd1, CustomerAdd2, CustomerCity, CustomerState, CustomerZip, ReturnName, ReturnAdd1, ReturnAdd2, ReturnCity, ReturnState, ReturnZip, Void, Printed, Changed, CreateDateTime, eRecorded, eVendorID, epackageID) VALUES (@CashDrawerID, @ReceiptNumber, @Type,  @UserID, @ReceiptDateTime, @Memo, @CustomerID, @CustomerName, @CustAdd1, @CustAdd2, @CustCity, @CustState, @CustZip, @ReturnName, @ReturnAdd1, @ReturnAdd2, @ReturnCity, @ReturnState, @ReturnZip, @Void, @Printed, @Changed, @CreateDateTime, @eRecorded, @eVendorID, @ePackageID)"
    End Function

End Class
End Namespace
