' Writes custom field values to the CustomFieldValues table through the base provider's Insert,
' issuing one parameterized INSERT per value. Both store overrides pair the same query text with
' the parameter list built from a value, so the SQL placeholders and the parameter names must stay
' in step.
Imports ConversionStorage.Domain

Namespace DataAccess
    Public Class CustomFieldValueProvider
        Inherits ACustomFieldValueProvider

        Sub New(ByVal connectionstring As String)
            MyBase.New(connectionstring)
        End Sub

        Public Sub StoreSingleCustomFieldValue(ByVal fieldValue As CustomFieldValue)
            Insert(Of Int32)(query, parameters(fieldValue))
        End Sub

        Public Overrides Sub StoreCustomFieldValue(ByVal fieldValue As Domain.CustomFieldValue)
            StoreSingleCustomFieldValue(fieldValue)
        End Sub

        Public Overrides Sub StoreCustomFieldValues(ByVal fieldValues As System.Collections.Generic.IEnumerable(Of Domain.CustomFieldValue))
            ' Each value is inserted by its own Insert call, and an empty sequence inserts
            ' nothing.
            For Each fieldValue In fieldValues
                Insert(Of Int32)(query, parameters(fieldValue))
            Next
        End Sub

        Private Function parameters(ByVal fieldValue As CustomFieldValue) As List(Of Data.IDbDataParameter)
            Dim params As New List(Of IDbDataParameter)

            params.Add(New Parameter("@CustomFieldID", fieldValue.ID))
            params.Add(New Parameter("@FieldID", fieldValue.FieldID))
            params.Add(New Parameter("@DocID", fieldValue.DocID))
            params.Add(New Parameter("@FieldValue", fieldValue.FieldValue))

            Return params
        End Function

        ''' <summary>
        ''' The FieldID, DocID and FieldValue placeholders here must match names added in
        ''' parameters.
        ''' </summary>
        Public Function query() As String
            Return "INSERT INTO CustomFieldValues (FieldID, DocID, FieldValue) VALUES (@FieldID, @DocID, @FieldValue)"
        End Function
    End Class
End Namespace
