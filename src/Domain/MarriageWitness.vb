Namespace Domain
''' <summary>
''' Witness on a marriage licence.
''' </summary>
Public Class MarriageWitness
    Public Property ID As Integer
    Public Property LicenseID As Integer
    ''' <summary>
    ''' Name is held beside FirstName and LastName; nothing here keeps them in step.
    ''' </summary>
    Public Property Name As String
    Public Property City As String
    Public Property County As String
    ''' <summary>
    ''' State and Type are Integer? and stay Nothing until set; LicenseID is a plain Integer
    ''' starting at 0.
    ''' </summary>
    Public Property State As Integer?
    Public Property FirstName As String
    Public Property LastName As String
    Public Property Title As String
    Public Property Street As String
    Public Property Zip As String
    Public Property Type As Integer?
    Public Property CredentialsRecorded As String
    Public Property TelephoneNumber As String
End Class
End Namespace
