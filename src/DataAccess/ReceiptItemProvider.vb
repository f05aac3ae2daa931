Imports ConversionStorage.Domain
Namespace DataAccess
Public Class ReceiptItemProvider : Inherits AReceiptItemProvider
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    ''' <summary>
    ''' Builds a new parameter list for the given item and passes it with the shared INSERT text
    ''' from tSql to the inherited Insert call.
    ''' </summary>
    Private Sub StoreSingleReceiptItem(receiptitem As ReceiptItem)
        Insert(Of Integer)(tSql, parameters(receiptitem))
    End Sub

    ''' <summary>
    ''' Single-item override that delegates to StoreSingleReceiptItem, so this path uses the same
    ''' SQL and parameter mapping as StoreReceiptItems.
    ''' </summary>
    Public Overrides Sub StoreReceiptItem(receiptitem As Domain.ReceiptItem)
        StoreSingleReceiptItem(receiptitem)
    End Sub

    ''' <summary>
    ''' Inserts each item with its own call, in enumeration order. An empty sequence writes nothing.
    ''' </summary>
    Public Overrides Sub StoreReceiptItems(receiptitems As System.Collections.Generic.IEnumerable(Of Domain.ReceiptItem))
        For Each r As ReceiptItem In receiptitems
            ' Uses the same statement and parameter mapping as StoreSingleReceiptItem, but calls
            ' Insert directly for each item.
            Insert(Of Integer)(tSql, parameters(r))
        Next
    End Sub

    Private Function parameters(receiptitem As ReceiptItem) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)
        params.Add(New Parameter("@ReceiptItemID", receiptitem.ID))
        params.Add(New Parameter("@ReceiptID", receiptitem.ReceiptID))
        params.Add(New Parameter("@DocID", receiptitem.DocID))
        params.Add(New Parameter("@InstrumentID", receiptitem.InstrumentID))
        params.Add(New Parameter("@Description", receiptitem.Description))
        params.Add(New Parameter("@ChargeTotal", receiptitem.ChargeTotal))
        params.Add(New Parameter("@Sort", receiptitem.SortOrder))
        params.Add(New Parameter("@DeptID", receiptitem.Department))
        Return params
    End Function

    ''' <summary>
    ''' Returns the INSERT text shared by both store paths; each VALUES placeholder is filled from
    ''' the parameter with the same name.
    ''' </summary>
    Public Function tSql() As String
        Return "INSERT INTO ReceiptItems (ReceiptID, DocID, InstrumentID,Description, ChargeTotal, SortOrder, DepartmentID) VALUES (@ReceiptID, @DocID, @InstrumentID, @Description, @ChargeTotal, @Sort, @DeptID)"
    End Function

End Class
End Namespace
