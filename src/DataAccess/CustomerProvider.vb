' Inserts customer records into the Customers table through the base provider's Insert, issuing
' one parameterized statement per customer. The single and bulk store calls both pair the Query
' text with the parameter list that parameters builds from a Customer, so every placeholder in the
' SQL needs a matching parameter name.
Imports ConversionStorage.Domain

Namespace DataAccess
    Public Class CustomerProvider
        Inherits ACustomerProvider
        Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Public Sub StoreSingleCustomer(ByVal customer As Customer)
            Insert(Of Int32)(Query, parameters(customer))
        End Sub

        Public Overrides Sub StoreCustomer(ByVal customer As Domain.Customer)
            StoreSingleCustomer(customer)
        End Sub

        Public Overrides Sub StoreCustomers(ByVal customers As System.Collections.Generic.IEnumerable(Of Domain.Customer))
            ' Customers are written by one Insert call each, in enumeration order, and an empty
            ' sequence writes nothing.
            For Each customer In customers
                Insert(Of Int32)(Query, parameters(customer))
            Next
        End Sub

        Private Function parameters(ByVal customer As Customer) As List(Of Data.IDbDataParameter)
            Dim params As New List(Of IDbDataParameter)

            params.Add(New Parameter("@Name", customer.CustName))
            params.Add(New Parameter("@Address1", customer.CustAddress1))
            params.Add(New Parameter("@Address2", customer.CustAddress2))
            params.Add(New Parameter("@City", customer.CustCity))
            params.Add(New Parameter("@State", customer.CustState))
            params.Add(New Parameter("@Zip", customer.CustZip))
            params.Add(New Parameter("@Phone", customer.CustPhone))
            params.Add(New Parameter("@Fax", customer.CustFax))
            params.Add(New Parameter("@Email", customer.CustEmail))
            params.Add(New Parameter("@Credit", customer.CustCredit))
            params.Add(New Parameter("@Debit", customer.CustDebit))
            params.Add(New Parameter("@Limit", customer.Limit))
            params.Add(New Parameter("@Active", customer.Active))
            params.Add(New Parameter("@AccountType", customer.AcctType))
            params.Add(New Parameter("@PrintLabels", customer.CustPrintReturnLabels))
            params.Add(New Parameter("@ExternalID", customer.ExternalID))
            params.Add(New Parameter("@Contact", customer.Contact))
            params.Add(New Parameter("@Notes", customer.Notes))

            Return params
        End Function

        ''' <summary>
        ''' Name is wrapped in brackets to quote it as a column identifier, and any column added
        ''' here needs a matching parameter in parameters.
        ''' </summary>
        Public Function Query() As String
            Return "INSERT INTO Customers ([Name], Address1, Address2, City, State, Zip, Phone, Fax, Email, Credit, Debit, Limit, Active, AccountType, PrintReturnLabels, ExternalID, Contact, Notes) VALUES (@Name, @Address1, @Address2, @City, @State, @Zip, @Phone, @Fax, @Email, @Credit, @Debit, @Limit, @Active, @AccountType, @PrintLabels, @ExternalID, @Contact, @Notes)"
        End Function
    End Class
End Namespace
