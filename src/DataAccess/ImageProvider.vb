' Writes image records into the Images table. StoreImage and StoreImages both combine the INSERT
' text from tSql with the named values from parameters and pass them to the inherited Insert, one
' statement per image. The placeholder names in tSql must match the names created in parameters.
Namespace DataAccess
  Public Class ImageProvider
    Inherits AImageProvider

    Public Sub New(ByVal connectionstring As String)
      MyBase.New(connectionstring)
    End Sub

    Private Sub StoreSingleImage(ByVal image As Domain.Image)
      Me.Insert(Of Integer)(tSql, parameters(image))
    End Sub

    Public Overrides Sub StoreImage(ByVal image As Domain.Image)
      StoreSingleImage(image)
    End Sub

    ''' <summary>
    ''' Each image gets its own insert, in enumeration order; an empty sequence writes nothing.
    ''' </summary>
    Public Overrides Sub StoreImages(ByVal images As System.Collections.Generic.IEnumerable(Of Domain.Image))
      For Each image In images
        Me.Insert(Of Integer)(tSql, parameters(image))
      Next
    End Sub

    Private Function parameters(ByVal image As Domain.Image) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
      Dim params As New System.Collections.Generic.List(Of System.Data.IDbDataParameter)

      ' Unlike the other providers, no value here is checked or mapped to NULL, so each property
      ' goes into its column unchanged.
      params.Add(New Parameter("@DocID", image.DocID))
      params.Add(New Parameter("@RelativePath", image.RelativePath))
      params.Add(New Parameter("@FileName", image.FileName))
      params.Add(New Parameter("@PageNumber", image.PageNumber))
      params.Add(New Parameter("@ImageTypeID", image.ImageTypeID))
      params.Add(New Parameter("@LastModified", image.LastModified))

      Return params
    End Function

    Public Function tSql() As String
      Return "INSERT INTO Images (DocID, RelativePath, FileName, PageNumber, ImageTypeID, LastModified) VALUES (@DocID, @RelativePath, @FileName, @PageNumber, @ImageTypeID, @LastModified)"
    End Function
  End Class
End Namespace
