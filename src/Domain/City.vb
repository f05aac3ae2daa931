' Holds a city's numeric ID and its name as a plain pair of properties.
Namespace Domain
Public Class City
    Private _id As Integer
    Private _cityName As String

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property CityName() As String
        Get
            Return _cityName
        End Get
        Set(ByVal value As String)
            _cityName = value
        End Set
    End Property

End Class
End Namespace
