Namespace Domain
''' <summary>
''' Marriage licence record.
''' </summary>
Public Class MarriageLicense
    ''' <summary>
    ''' ID is a plain Integer starting at 0, while DocID, ReceiptID and RecordedDocID are Integer?
    ''' and stay Nothing when not set.
    ''' </summary>
    Public Property ID As Integer
    ''' <summary>
    ''' LicenseNumber is text, so leading zeros or letters are kept as given.
    ''' </summary>
    Public Property LicenseNumber As String
    Public Property ApplicationDate As Date?
    Public Property MarriageDate As Date?
    Public Property IssuedBy As Integer?
    Public Property IssuedByTitle As String
    Public Property IssuedByCounty As String
    Public Property PrintStats As Boolean
    Public Property DocID As Integer?
    Public Property ReceiptID As Integer?
    Public Property CeremonyType As String
    Public Property AreApplicantsRelated As Boolean
    Public Property MaritalStatus As String
    Public Property HowRelated As String
    Public Property CeremonyCity As String
    Public Property CeremonyCounty As String
    Public Property RecordedDocID As Integer?
    ''' <summary>
    ''' States are Integer? codes, while cities and counties are free text.
    ''' </summary>
    Public Property CeremonyState As Integer?
    Public Property ReturnedDate As Date?
    Public Property ReturnedBy As Integer?
    Public Property ReturnedByTitle As String
    Public Property ResidenceStreet As String
    Public Property ResidenceCity As String
    Public Property ResidenceState As Integer?
    Public Property ResidenceZip As String
    ''' <summary>
    ''' Boolean? fields have three states, True, False or Nothing when never set, unlike PrintStats
    ''' and AreApplicantsRelated, which start False.
    ''' </summary>
    Public Property HadCounciling As Boolean?
    Public Property IssueDate As Date?
    Public Property MarriageLocation As String
    Public Property RecordedDate As Date?
    Public Property RecordedBy As Integer?
    Public Property RecordeByTitle As String
    Public Property MailToStreet As String
    Public Property MailToCity As String
    Public Property MailToState As Integer?
    Public Property MailToZip As String
    Public Property CeremonyPerformedBy As String
    Public Property MarriageType As Integer?
    Public Property FiveDayWaiver As Boolean?
    Public Property ThreeDayWaiver As Boolean?
    Public Property IsResident As Boolean?
    ''' <summary>
    ''' MOMSApplicationID and MasterControlNumber are held as text, not numbers.
    ''' </summary>
    Public Property MOMSApplicationID As String
    Public Property MasterControlNumber As String
    Public Property ContactEmailAddress As String
    ''' <summary>
    ''' LastModDateTime is Date? like the other dates here, so Nothing means it was never set.
    ''' </summary>
    Public Property LastModDateTime As Date?
End Class
End Namespace
