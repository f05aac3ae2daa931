Namespace Domain
''' <summary>
''' One applicant on a marriage licence.
''' </summary>
Public Class MarriageParty
    ''' <summary>
    ''' ID, LicenseID and Type are plain Integers starting at 0; every other number here is Integer?
    ''' and stays Nothing until set.
    ''' </summary>
    Public Property ID As Integer
    Public Property LicenseID As Integer
    Public Property Type As Integer
    Public Property FirstName As String
    Public Property MiddleName As String
    Public Property LastName As String
    Public Property MaidenName As String
    ''' <summary>
    ''' SSN is text, held as given.
    ''' </summary>
    Public Property SSN As String
    Public Property Street As String
    Public Property City As String
    Public Property State As Integer?
    Public Property Zip As String
    Public Property POB As Integer?
    ''' <summary>
    ''' DOB and DateEnded are Date?, but ApproximateEndDate below is free text, so it is never
    ''' parsed or checked as a date.
    ''' </summary>
    Public Property DOB As Date?
    ''' <summary>
    ''' MarrigeCount is Integer?, so an unset count stays Nothing instead of 0.
    ''' </summary>
    Public Property MarrigeCount As Integer?
    Public Property DateEnded As Date?
    Public Property Education As Integer?
    Public Property College As Integer?
    Public Property EndReasonID As Integer?
    Public Property RaceID As Integer?
    Public Property ProofTypeID As Integer?
    Public Property BirthPlace As String
    Public Property CourtType As String
    Public Property PreviousMarriageLocation As String
    Public Property ResidenceCounty As String
    Public Property ProofDescription As String
    Public Property BirthName As String
    ''' <summary>
    ''' Boolean? fields have three states, True, False or Nothing when never set; no field here is a
    ''' plain Boolean.
    ''' </summary>
    Public Property InCityLimits As Boolean?
    ''' <summary>
    ''' The Alt fields repeat Street, City, State, Zip and the county as a second address, with
    ''' AltState an Integer? like State.
    ''' </summary>
    Public Property AltStreet As String
    Public Property AltCity As String
    Public Property AltState As Integer?
    Public Property AltZip As String
    Public Property AltInCityLimits As Boolean?
    Public Property AltCounty As String
    Public Property AltFirstName As String
    Public Property AltMiddleName As String
    Public Property AltLastName As String
    ''' <summary>
    ''' PrevFirstName, PrevMiddleName and PrevLastName are a third name set beside the main and Alt
    ''' names.
    ''' </summary>
    Public Property PrevFirstName As String
    Public Property PrevMiddleName As String
    Public Property PrevLastName As String
    Public Property HasFelonyConviction As Boolean?
    Public Property FelonyLocation As String
    Public Property ApproximateEndDate As String
    Public Property BirthCity As String
    Public Property BirthCounty As String
    Public Property Telephone As String
    Public Property EmailAddress As String
    Public Property DivorcedLast30 As Boolean?
    Public Property EitherMarried As Boolean?
    Public Property DelinquentSupport As Boolean?
    Public Property RelatedToApplicant As Boolean?
    Public Property ProofAge As Integer?
    Public Property Suffix As String
    Public Property Gender As Integer?
    Public Property Classification As Integer?
    Public Property PreviousPartner As String
    Public Property IsFirstMarriage As Boolean?
    Public Property OtherNotMarried As Boolean?
    Public Property VoluntaryContribution As Boolean?
End Class
End Namespace
