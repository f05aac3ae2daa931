' Inserts RelatedDocument objects into the RelatedDocs table through the Insert helper inherited
' from ARelatedDocProvider, one call per document, with the values built by Parameters.
Imports ConversionStorage.Domain
Namespace DataAccess
Public Class RelatedDocProvider
    Inherits ARelatedDocProvider
    Public Sub New(ByVal connectionstring As String)
        MyBase.New(connectionstring)
    End Sub

    ''' <summary>
    ''' Enumerates relatedDocs once and inserts them in order; an empty sequence sends no statement.
    ''' </summary>
    Public Overrides Sub StoreRelatedDocs(relatedDocs As System.Collections.Generic.IEnumerable(Of Domain.RelatedDocument))
        For Each relatedDoc As Domain.RelatedDocument In relatedDocs
            Insert(Of Integer)(tSql, Parameters(relatedDoc))
        Next
    End Sub

    Private Sub StoreSingleRelatedDoc(relatedDoc As Domain.RelatedDocument)
        Insert(Of Integer)(tSql, Parameters(relatedDoc))
    End Sub

    Public Overrides Sub StoreRelatedDoc(relatedDoc As Domain.RelatedDocument)
        StoreSingleRelatedDoc(relatedDoc)
    End Sub

    ''' <summary>
    ''' This method is Public, unlike the parameter builders of the other providers shown, so code
    ''' outside the class can build the same list.
    ''' </summary>
    Public Function Parameters(ByVal relatedDoc As Domain.RelatedDocument) As List(Of System.Data.IDbDataParameter)
        Dim params As New List(Of System.Data.IDbDataParameter)

        ' Each nullable integer becomes SqlInt32.Null when it has no value, so the column receives
        ' NULL rather than 0; for example, a SortOrder of Nothing is stored as NULL.
        params.Add(New Parameter("@RelatedDocID", If(relatedDoc.RelatedDocID.HasValue, CType(relatedDoc.RelatedDocID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        params.Add(New Parameter("@DocID", If(relatedDoc.DocID.HasValue, CType(relatedDoc.DocID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        params.Add(New Parameter("@RelationID", If(relatedDoc.RelationID.HasValue, CType(relatedDoc.RelationID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        params.Add(New Parameter("@RelatedDocNumber", relatedDoc.RelatedDocNumber))
        params.Add(New Parameter("@RelatedBook", relatedDoc.RelatedBook))
        params.Add(New Parameter("@RelatedPage", relatedDoc.RelatedPage))
        params.Add(New Parameter("@PartialRelease", relatedDoc.PartialRelase))
        params.Add(New Parameter("@FullRelease", relatedDoc.FullRelease))
        params.Add(New Parameter("@Released", relatedDoc.Released))
        params.Add(New Parameter("@SortOrder", If(relatedDoc.SortOrder.HasValue, CType(relatedDoc.SortOrder.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        Return params
    End Function

    ''' <summary>
    ''' Unlike the witness and receipt inserts, RelatedDocID is written explicitly, so the row gets
    ''' whatever value the caller set, or NULL.
    ''' </summary>
    Public Function tSql() As String
        Return "INSERT INTO RelatedDocs (RelatedDocID, DocID, RelationID, RelatedDocNumber, RelatedBook, RelatedPage, PartialRelease, FullRelease, Released, SortOrder) VALUES (@RelatedDocID, @DocID, @RelationID, @RelatedDocNumber, @RelatedBook, @RelatedPage, @PartialRelease, @FullRelease, @Released, @SortOrder)"
    End Function

End Class
End Namespace
