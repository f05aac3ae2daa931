Imports ConversionStorage.DataAccess
Imports ConversionStorage.Domain

Namespace DataAccess
    ''' <summary>
    ''' Concrete city store. Both public store methods bind the same single parameter to the same
    ''' INSERT text.
    ''' </summary>
    Public Class CityProvider
        Inherits ACityProvider

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)

        End Sub

        ''' <summary>
        ''' Nothing here skips repeated names. Each city in the sequence gets its own INSERT, and an
        ''' empty sequence sends none.
        ''' </summary>
        Public Overrides Sub StoreCities(cities As IEnumerable(Of Domain.City))
            For Each city As City In cities
                Insert(Of Integer)(Me.tSql, parameters(city))
            Next

        End Sub

        Private Sub StoreSingleCity(city As Domain.City)
            Insert(Of Integer)(Me.tSql, parameters(city))
        End Sub

        ''' <summary>
        ''' Goes through the same INSERT and parameter list as the batch loop. A city stored alone
        ''' ends up exactly as it would as one element of a batch.
        ''' </summary>
        Public Overrides Sub StoreCity(city As Domain.City)
            StoreSingleCity(city)
        End Sub

        Private Function parameters(city As City) As List(Of IDbDataParameter)
            Dim lst As New List(Of IDbDataParameter)
            lst.Add(New Parameter("@CityName", city.CityName))
            Return lst
        End Function

        ''' <summary>
        ''' Takes no arguments and returns the same text on every call. Any other columns of Cities
        ''' are left to their database defaults or nulls.
        ''' </summary>
        Public Function tSql() As String
            Return " INSERT INTO Cities (CityName) VALUES (@CityName)"
        End Function

    End Class
End Namespace
