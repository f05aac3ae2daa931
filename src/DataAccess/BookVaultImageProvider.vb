Namespace DataAccess
    ''' <summary>
    ''' Writes book vault page images to the BookVaultImages table.
    ''' </summary>
    Public Class BookVaultImageProvider
        Inherits ABookVaultImageProvider

        Public Sub New(ByVal connectionstring As String)
            MyBase.New(connectionstring)
        End Sub

        Public Overrides Sub StoreBookVaultImage(ByVal image As Domain.BookVaultImage)
            ' Insert's Integer result is dropped, so the new image's ID is not returned.
            Me.Insert(Of Integer)(query, parameters(image))
        End Sub

        ''' <summary>
        ''' Runs one Insert per image, in enumeration order. An empty sequence inserts nothing.
        ''' </summary>
        Public Overrides Sub StoreBookVaultImages(ByVal images As System.Collections.Generic.IEnumerable(Of Domain.BookVaultImage))
            ' Each image is a separate Insert; an exception stops the loop, leaving earlier images
            ' sent and later ones not.
            For Each image In images
                Me.Insert(Of Integer)(query, parameters(image))
            Next
        End Sub

        ''' <summary>
        ''' Five values, each matched to query by its @ name; a Nothing RelativePath or FileName
        ''' goes out as DBNull.
        ''' </summary>
        Private Function parameters(ByVal image As Domain.BookVaultImage) As List(Of IDbDataParameter)
            Dim params As New List(Of IDbDataParameter)
            params.Add(New Parameter("@BookVaultListingID", image.BookVaultListingID))
            params.Add(New Parameter("@RelativePath", image.RelativePath))
            params.Add(New Parameter("@FileName", image.FileName))
            params.Add(New Parameter("@PageNumber", image.PageNumber))
            params.Add(New Parameter("@CreatedDocID", image.CreatedDocID))
            Return params
        End Function

        ''' <summary>
        ''' Both store methods call this without parentheses, so the same INSERT text is rebuilt for
        ''' every image; its columns pair with parameters only through the @ names.
        ''' </summary>
        Public Function query() As String
            Return "INSERT INTO BookVaultImages (BookVaultListingID, RelativePath, FileName, PageNumber, CreatedDocID) VALUES " & _
                "(@BookVaultListingID, @RelativePath, @FileName, @PageNumber, @CreatedDocID)"
        End Function
    End Class
End Namespace
