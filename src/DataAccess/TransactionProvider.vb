' Inserts Transaction objects into the Transactions table, one row per item, using the Insert
' helper inherited from ATransactionProvider. StoreTransactions walks the sequence and, for each
' transaction, pairs a fixed INSERT statement with a parameter list built by parameters.
' Placeholder names in the statement and names in the list have to be kept in step by hand.
Imports ConversionStorage.Domain
Imports System.Data.SqlClient

Namespace DataAccess
    Public Class TransactionProvider
        Inherits ATransactionProvider

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub


        Public Overrides Sub StoreTransactions(ByVal transactions As System.Collections.Generic.IEnumerable(Of Domain.Transaction))
            ' Each transaction is a separate Insert call, and an empty sequence issues no
            ' statement.
            For Each transaction In transactions
                    ' Several placeholders are shortened rather than using the column name, for
                    ' example @DocID for DocumentID, @AcctID for AccountID and @TransType for
                    ' TransactionType. They must match the names used in parameters, not the
                    ' column names.
                    Me.Insert(Of Integer)("INSERT INTO Transactions (ReceiptID, ReceiptItemID, DocumentID, Amount, PaymentType, AccountID, FeeItemID, RefTransID, PaymentReference, POAReceiptID, TransactionType, Void) VALUES (@ReceiptID, @ReceiptItemID, @DocID, @Amount, @PaymentType, @AcctID, @FeeItem, @RefTrans, @PaymentReference, @POA, @TransType, @Void)", parameters(transaction))
            Next
        End Sub

        ''' <summary>
        ''' Builds one parameter per Transaction property and passes each value as it stands, with
        ''' no conversion of zero or missing values to NULL. The add order differs from the column
        ''' order in the SQL.
        ''' </summary>
        Private Function parameters(ByVal transaction As Transaction) As List(Of System.Data.IDbDataParameter)
            Dim params As New List(Of System.Data.IDbDataParameter)
            params.Add(New Parameter("@TransactionID", transaction.ID))
            params.Add(New Parameter("@ReceiptID", transaction.ReceiptID))
            params.Add(New Parameter("@ReceiptItemID", transaction.ReceiptItemID))
            params.Add(New Parameter("@DocID", transaction.DocID))
            params.Add(New Parameter("@Amount", transaction.Amount))
            params.Add(New Parameter("@AcctID", transaction.AccountID))
            params.Add(New Parameter("@FeeItem", transaction.FeeItemID))
            params.Add(New Parameter("@RefTrans", transaction.RefTransID))
            params.Add(New Parameter("@PaymentReference", transaction.PaymentReference))
            params.Add(New Parameter("@POA", transaction.POAReceiptID))
            params.Add(New Parameter("@TransType", transaction.TransactionType))
            params.Add(New Parameter("@Void", transaction.Void))
            params.Add(New Parameter("@PaymentType", transaction.PaymentType))
            Return params
        End Function
    End Class
End Namespace
