' Writes assessor-number records to the AssessorNumbers table. It runs one parameterised INSERT
' per record through the inherited Insert helper, and the base class receives the connection
' string at construction.
Imports ConversionStorage.Domain

Namespace DataAccess
    Public Class AssessorNumberProvider
        Inherits AAssessorNumberProvider

        Public Sub New(connectionstring As String)
            MyBase.New(connectionstring)

        End Sub

        Public Overrides Sub StoreAssessorNumbers(assessornumbers As IEnumerable(Of Domain.AssessorNumber))

            ' Each record gets its own Insert call and a fresh parameter list. An empty sequence
            ' writes nothing.
            For Each assessornumber As AssessorNumber In assessornumbers
                Insert(Of Integer)("INSERT INTO AssessorNumbers (DocID, AssessorNumber, FromReceipt) VALUES (@DocID, @AssessorNumber, @FromReceipt)", parameters(assessornumber))

            Next

        End Sub

        Private Function parameters(ByVal assessorNumber As AssessorNumber) As List(Of IDbDataParameter)
            Dim lst As New List(Of IDbDataParameter)
            lst.Add(New Parameter("@DocID", assessorNumber.DocID))
            lst.Add(New Parameter("@AssessorNumber", assessorNumber.AssessorNumber))
            lst.Add(New Parameter("@FromReceipt", assessorNumber.FromReceipt))
            Return lst

        End Function

    End Class
End Namespace
