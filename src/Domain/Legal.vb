Namespace Domain
''' <summary>
''' Legal description of a property. Page and AbstractNumber start at 0, which is stored as NULL.
''' </summary>
Public Class Legal
    Public Property DocID As Integer
    Public Property SubdivisionID As Integer
    Public Property CityID As Integer
    Public Property Block As String
    Public Property Lot As String
    Public Property Twp As String
    Public Property Rge As String
    Public Property Sec As String
    Public Property LegalDescription As String
    Public Property LegalCompare As Long
    Public Property Notes As String
    Public Property Custom1 As String
    Public Property Custom2 As String
    Public Property Custom3 As String
    Public Property SurveyName As String
    Public Property LegalSort As Integer
    Public Property Page As Integer? = 0
    Public Property AbstractNumber As Integer? = 0
End Class
End Namespace
