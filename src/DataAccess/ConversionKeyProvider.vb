Imports ConversionStorage.Domain

Namespace DataAccess
    ''' <summary>
    ''' Stores one ConversionKey per call. The base declares no batch method, so storing many keys
    ''' takes one call each.
    ''' </summary>
    Public Class ConversionKeyProvider
        Inherits AConversionKeyProvider


        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Private Sub StoreSingleConversionKey(key As Domain.ConversionKey)
            ' The statement text is inline here rather than in a separate function like
            ' CityProvider's tSql. Each of its four placeholders is bound by parameters under the
            ' same name.
            Insert(Of Integer)("INSERT INTO ConversionKey (DocID, DocumentID, Department, AttachmentID) Values (@DocID, @DocumentID, @Department, @AttachmentID)",
                   Me.parameters(key))

        End Sub

        ''' <summary>
        ''' Delegates to the private helper, which holds the only INSERT statement for ConversionKey
        ''' rows.
        ''' </summary>
        Public Overrides Sub StoreConversionKey(key As Domain.ConversionKey)
            Me.StoreSingleConversionKey(key)

        End Sub
        ''' <summary>
        ''' Adding a column means changing both this list and the INSERT in
        ''' StoreSingleConversionKey, because each @ name must match a placeholder there.
        ''' </summary>
        Public Function parameters(ByVal conversionkey As ConversionKey) As List(Of IDbDataParameter)

            Dim lst As New List(Of IDbDataParameter)
            lst.Add(New Parameter("@DocID", conversionkey.DocID))
            lst.Add(New Parameter("@DocumentID", conversionkey.DocumentID))
            lst.Add(New Parameter("@Department", conversionkey.Department))
            lst.Add(New Parameter("@AttachmentID", conversionkey.AttachmentID))
            Return lst

        End Function
    End Class
End Namespace
