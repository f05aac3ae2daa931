Namespace DataAccess
    ''' <summary>
    ''' Adds only a constructor passing the connection string to ADocumentInstrumentProvider.
    ''' </summary>
    Public Class DocumentInstrumentProvider
        Inherits ADocumentInstrumentProvider

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class
End Namespace
