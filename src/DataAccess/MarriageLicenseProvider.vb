' Stores, fetches and updates rows of a MarriageLicenses table, mapping between the domain
' MarriageLicense object and SQL through the base provider's Insert, Update and GetSingleItemQuery
' helpers. The write paths share two pieces: tSql gives the INSERT text and parameters builds one
' named parameter per column from a license, so StoreLicense, StoreLicenses and UpdateLicense all
' bind the same 44-entry list. Reads go the other way: GetLicense builds a lookup by license
' number and hands the returned row to MarriageLicenseCreator, which turns database nulls into
' empty strings or empty Nullables before filling a new license. A column added to the table needs
' matching edits in the insert text, the update text, parameters and MarriageLicenseCreator.
Namespace DataAccess
Public Class MarriageLicenseProvider : Inherits AMarriageLicenseProvider
  ''' <summary>
  ''' The connection string is handed straight to the base provider; this class keeps no state of
  ''' its own.
  ''' </summary>
  Public Sub New(ByVal connectionString As String)
    MyBase.New(connectionString)
  End Sub

  ''' <summary>
  ''' Single-license entry point; it only forwards to StoreSingleLicense, which holds the insert
  ''' logic.
  ''' </summary>
  Public Overrides Sub StoreLicense(ByVal marriageLicense As ConversionStorage.Domain.MarriageLicense)
    StoreSingleLicense(marriageLicense)
  End Sub

  Private Sub StoreSingleLicense(ByVal marriageLicense As ConversionStorage.Domain.MarriageLicense)
    ' Runs the INSERT text from tSql with the full parameter list; the Integer value Insert
    ' returns is discarded, so the caller gets no new LicenseID back from this path.
    Me.Insert(Of Integer)(tSql, parameters(marriageLicense))
  End Sub
  ''' <summary>
  ''' Each license gets its own Insert call with a freshly built parameter list, in the order the
  ''' sequence yields them; an empty sequence runs no statement at all.
  ''' </summary>
  Public Overrides Sub StoreLicenses(ByVal marriagelicenses As System.Collections.Generic.IEnumerable(Of ConversionStorage.Domain.MarriageLicense))
    For Each license As ConversionStorage.Domain.MarriageLicense In marriagelicenses
      Me.Insert(Of Integer)(tSql, parameters(license))
    Next
  End Sub

  Public Overrides Function GetLicense(ByVal number As String) As ConversionStorage.Domain.MarriageLicense
    ' The number is appended to an empty string so a Nothing argument becomes an empty string, and
    ' each single quote is doubled before being wrapped in quotes; for example AB'12 becomes WHERE
    ' LicenseNumber = 'AB''12'.
    Dim sql As String = "SELECT * FROM MarriageLicenses WHERE LicenseNumber = '" & Replace(number & "", "'", "''") & "'"
    ' MarriageLicenseCreator is passed as the row-mapping callback, so the shape of the returned
    ' license depends entirely on that function reading the columns SELECT * brings back.
    Return Me.GetSingleItemQuery(Of ConversionStorage.Domain.MarriageLicense)(sql, AddressOf MarriageLicenseCreator)
  End Function

  Public Overrides Sub UpdateLicense(ByVal marriagelicense As ConversionStorage.Domain.MarriageLicense)
    ' Overwrites the same 43 columns the insert writes, including LicenseNumber, and picks the row
    ' by @LicenseID; LastModDateTime is written from whatever the object holds, as nothing here
    ' refreshes it.
    Dim sql As String = "UPDATE MarriageLicenses " & _
                        "SET LicenseNumber = @LicenseNumber, " & _
                        "ApplicationDate = @ApplicationDate, " & _
                        "MarriageDate = @MarriageDate, " & _
                        "IssuedBy = @IssuedBy, " & _
                        "IssuedByTitle = @IssuedByTitle, " & _
                        "IssuedByCounty = @IssuedByCounty, " & _
                        "PrintStats = @PrintStats, " & _
                        "DocID = @DocID, " & _
                        "ReceiptID = @ReceiptID, " & _
                        "CeremonyType = @CeremonyType, " & _
                        "AreApplicantsRelated = @AreApplicantsRelated, " & _
                        "MaritalStatus = @MaritalStatus, " & _
                        "HowRelated =  @HowRelated," & _
                        "CeremonyCity = @CeremonyCity, " & _
                        "CeremonyCounty = @CeremonyCounty, " & _
                        "RecordedDocID = @RecordedDocID, " & _
                        "CeremonyState = @CeremonyState, " & _
                        "ReturnedDate = @ReturnedDate, " & _
                        "ReturnedBy = @ReturnedBy, " & _
                        "ReturnedByTitle = @ReturnedByTitle, " & _
                        "ResidenceStreet = @ResidenceStreet, " & _
                        "ResidenceCity = @ResidenceCity, " & _
                        "ResidenceState = @ResidenceState, " & _
                        "ResidenceZip = @ResidenceZip, " & _
                        "HadCounseling = @HadCounseling, " & _
                        "IssueDate = @IssueDate, " & _
                        "MarriageLocation =  @MarriageLocation, " & _
                        "RecordedDate = @RecordedDate, " & _
                        "RecordedBy = @RecordedBy," & _
                        "RecordedByTitle =  @RecordedByTitle, " & _
                        "MailToStreet = @MailToStreet, " & _
                        "MailToCity = @MailToCity, " & _
                        "MailToState =  @MailToState, " & _
                        "MailToZip = @MailToZip, " & _
                        "CeremonyPerformedBy = @CeremonyPerformedBy, " & _
                        "MarriageType = @MarriageType, " & _
                        "FiveDayWaiver = @FiveDayWaiver," & _
                        "ThreeDayWaiver = @ThreeDayWaiver, " & _
                        "IsResident = @IsResident," & _
                        "MOMSApplicationID =  @MOMSApplicationID, " & _
                        "MasterControlNumber = @MasterControlNumber, " & _
                        "ContactEmailAddress =  @ContactEmailAddress, " & _
                        "LastModDateTime = @LastModDateTime " & _
                        "WHERE LicenseID = @LicenseID"
    ' The same parameter builder used for inserts supplies the values, and its @LicenseID entry is
    ' what the WHERE clause matches on.
    Update(sql, parameters(marriagelicense))
  End Sub

  Private Function parameters(ByVal marriagelicense As ConversionStorage.Domain.MarriageLicense) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
    ' The function name doubles as the local list here, which is what the Return at the end hands
    ' back.
    parameters = New System.Collections.Generic.List(Of System.Data.IDbDataParameter)
    ' The INSERT text has no @LicenseID placeholder, so this entry only takes part in
    ' UpdateLicense's WHERE clause.
    parameters.Add(New Parameter("@LicenseID", marriagelicense.ID))
    parameters.Add(New Parameter("@LicenseNumber", marriagelicense.LicenseNumber))
    ' IIf evaluates both branches and returns Object, so an empty ApplicationDate is sent as
    ' SqlDateTime.Null instead of a Nullable with no value.
    parameters.Add(New Parameter("@ApplicationDate", IIf(marriagelicense.ApplicationDate.HasValue, marriagelicense.ApplicationDate, SqlTypes.SqlDateTime.Null)))
    parameters.Add(New Parameter("@MarriageDate", IIf(marriagelicense.MarriageDate.HasValue, marriagelicense.MarriageDate, SqlTypes.SqlDateTime.Null)))
    ' Nullable fields such as IssuedBy, DocID and ReceiptID are passed as they are; an empty
    ' Nullable boxes to Nothing, and how Parameter treats that is left to it.
    parameters.Add(New Parameter("@IssuedBy", marriagelicense.IssuedBy))
    parameters.Add(New Parameter("@IssuedByTitle", marriagelicense.IssuedByTitle))
    parameters.Add(New Parameter("@IssuedByCounty", marriagelicense.IssuedByCounty))
    parameters.Add(New Parameter("@PrintStats", marriagelicense.PrintStats))
    parameters.Add(New Parameter("@DocID", marriagelicense.DocID))
    parameters.Add(New Parameter("@ReceiptID", marriagelicense.ReceiptID))
    parameters.Add(New Parameter("@CeremonyType", marriagelicense.CeremonyType))
    parameters.Add(New Parameter("@AreApplicantsRelated", marriagelicense.AreApplicantsRelated))
    parameters.Add(New Parameter("@HowRelated", marriagelicense.HowRelated))
    parameters.Add(New Parameter("@RecordedDocID", marriagelicense.RecordedDocID))
    ' The If operator needs both branches to share a type, and Nullable(Of Date) and SqlDateTime
    ' have none, so each side is boxed with CObj to make the result Object.
    parameters.Add(New Parameter("@IssueDate", If(marriagelicense.IssueDate.HasValue, CObj(marriagelicense.IssueDate), CObj(SqlTypes.SqlDateTime.Null))))
    parameters.Add(New Parameter("@CeremonyCounty", marriagelicense.CeremonyCounty))
    parameters.Add(New Parameter("@MarriageLocation", marriagelicense.MarriageLocation))
    parameters.Add(New Parameter("@CeremonyCity", marriagelicense.CeremonyCity))
    parameters.Add(New Parameter("@RecordedDate", If(marriagelicense.RecordedDate.HasValue, CObj(marriagelicense.RecordedDate), CObj(SqlTypes.SqlDateTime.Null))))
    ' The RecordeByTitle property feeds the RecordedByTitle column; the domain property name is
    ' used as it stands.
    parameters.Add(New Parameter("@RecordedByTitle", marriagelicense.RecordeByTitle))
    parameters.Add(New Parameter("@ResidenceStreet", marriagelicense.ResidenceStreet))
    parameters.Add(New Parameter("@ResidenceCity", marriagelicense.ResidenceCity))
    ' State-like fields are treated as integers, so an empty value becomes SqlInt32.Null, not a
    ' date null.
    parameters.Add(New Parameter("@ResidenceState", If(marriagelicense.ResidenceState.HasValue, CObj(marriagelicense.ResidenceState), CObj(SqlTypes.SqlInt32.Null))))
    parameters.Add(New Parameter("@ResidenceZip", marriagelicense.ResidenceZip))
    parameters.Add(New Parameter("@MaritalStatus", marriagelicense.MaritalStatus))
    parameters.Add(New Parameter("@CeremonyState", If(marriagelicense.CeremonyState.HasValue, CObj(marriagelicense.CeremonyState), CObj(SqlTypes.SqlInt32.Null))))
    parameters.Add(New Parameter("@ReturnedDate", If(marriagelicense.ReturnedDate.HasValue, CObj(marriagelicense.ReturnedDate), CObj(SqlTypes.SqlDateTime.Null))))
    parameters.Add(New Parameter("@RecordedBy", marriagelicense.RecordedBy))
    ' The HadCounciling property feeds the HadCounseling column.
    parameters.Add(New Parameter("@HadCounseling", marriagelicense.HadCounciling))

    parameters.Add(New Parameter("@ReturnedBy", marriagelicense.ReturnedBy))
    parameters.Add(New Parameter("@MailToStreet", marriagelicense.MailToStreet))
    parameters.Add(New Parameter("@MailToCity", marriagelicense.MailToCity))
    parameters.Add(New Parameter("@MailToState", If(marriagelicense.MailToState.HasValue, CObj(marriagelicense.MailToState), CObj(SqlTypes.SqlInt32.Null))))
    parameters.Add(New Parameter("@MailToZip", marriagelicense.MailToZip))
    parameters.Add(New Parameter("@CeremonyPerformedBy", marriagelicense.CeremonyPerformedBy))
    ' MarriageType follows the same integer-null pattern as the state fields.
    parameters.Add(New Parameter("@MarriageType", If(marriagelicense.MarriageType.HasValue, CObj(marriagelicense.MarriageType), CObj(SqlTypes.SqlInt32.Null))))
    parameters.Add(New Parameter("@FiveDayWaiver", marriagelicense.FiveDayWaiver))
    parameters.Add(New Parameter("@ThreeDayWaiver", marriagelicense.ThreeDayWaiver))
    parameters.Add(New Parameter("@ReturnedByTitle", marriagelicense.ReturnedByTitle))

    parameters.Add(New Parameter("@IsResident", marriagelicense.IsResident))
    parameters.Add(New Parameter("@MOMSApplicationID", marriagelicense.MOMSApplicationID))
    parameters.Add(New Parameter("@MasterControlNumber", marriagelicense.MasterControlNumber))
    parameters.Add(New Parameter("@ContactEmailAddress", marriagelicense.ContactEmailAddress))
    ' LastModDateTime is passed without a HasValue check, unlike the other dates, so an empty
    ' value reaches Parameter as Nothing.
    parameters.Add(New Parameter("@LastModDateTime", marriagelicense.LastModDateTime))
    Return parameters
  End Function

  ''' <summary>
  ''' Returned as a fresh string on each call and used by both store methods; it lists 43 columns,
  ''' leaving LicenseID out so the insert never writes it.
  ''' </summary>
  Public Function tSql() As String
    Return "INSERT INTO MarriageLicenses (LicenseNumber, ApplicationDate, MarriageDate, IssuedBy, IssuedByTitle, IssuedByCounty, " & _
    "PrintStats, DocID, ReceiptID, CeremonyType, AreApplicantsRelated, MaritalStatus, HowRelated, " & _
    "CeremonyCity, CeremonyCounty, RecordedDocID, CeremonyState, ReturnedDate, ReturnedBy, ReturnedByTitle, " & _
    "ResidenceStreet, ResidenceCity, ResidenceState, ResidenceZip, HadCounseling, IssueDate, MarriageLocation, " & _
    "RecordedDate, RecordedBy, RecordedByTitle, MailToStreet, MailToCity, MailToState, MailToZip, " & _
    "CeremonyPerformedBy, MarriageType, FiveDayWaiver, ThreeDayWaiver, IsResident,MOMSApplicationID, " & _
    "MasterControlNumber, ContactEmailAddress, LastModDateTime) " & _
    "VALUES (@LicenseNumber, @ApplicationDate, @MarriageDate, @IssuedBy, @IssuedByTitle, @IssuedByCounty,  @PrintStats, @DocID, @ReceiptID, " & _
    "@CeremonyType, @AreApplicantsRelated, @MaritalStatus,  @HowRelated, @CeremonyCity, @CeremonyCounty, @RecordedDocID, @CeremonyState, @ReturnedDate, @ReturnedBy, @ReturnedByTitle, " & _
    "@ResidenceStreet, @ResidenceCity, @ResidenceState, @ResidenceZip, @HadCounseling, @IssueDate, @MarriageLocation, @RecordedDate, @RecordedBy, " & _
    " @RecordedByTitle, @MailToStreet, @MailToCity, @MailToState, @MailToZip, @CeremonyPerformedBy, @MarriageType, @FiveDayWaiver, @ThreeDayWaiver, @IsResident, @MOMSApplicationID, @MasterControlNumber, @ContactEmailAddress, @LastModDateTime)"
  End Function

  ''' <summary>
  ''' Maps one reader row to a new MarriageLicense by first reading every column into a local and
  ''' then copying the locals onto the object; with no As clause the result comes back typed as
  ''' Object.
  ''' </summary>
  Private Function MarriageLicenseCreator(ByVal reader As System.Data.IDataReader)
    Dim l As New ConversionStorage.Domain.MarriageLicense

    ' LicenseID, LicenseNumber, PrintStats and AreApplicantsRelated are converted with no DBNull
    ' check, so a null in any of them stops the conversion with an exception.
    Dim iId As Integer = reader.Item("LicenseID")
    Dim sLicenseNumber As String = reader.Item("LicenseNumber")
    Dim dApplicationDate As Nullable(Of Date) = Nothing
    ' Nullable columns follow one pattern: the local starts as Nothing and is set only when the
    ' column is not DBNull, so a database null arrives as an empty Nullable.
    If Not IsDBNull(reader.Item("ApplicationDate")) Then dApplicationDate = reader.Item("ApplicationDate")
    Dim dMarriageDate As Nullable(Of Date) = Nothing
    If Not IsDBNull(reader.Item("MarriageDate")) Then dMarriageDate = reader.Item("MarriageDate")
    Dim iIssuedBy As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("IssuedBy")) Then iIssuedBy = reader.Item("IssuedBy")
    ' Appending an empty string turns DBNull into an empty string, so a NULL text column comes
    ' back as an empty string and is written back that way by a later UpdateLicense.
    Dim sIssuedByTitle As String = reader.Item("IssuedByTitle") & ""
    Dim sIssuedByCounty As String = reader.Item("IssuedByCounty") & ""
    Dim bPrintStats As Boolean = reader.Item("PrintStats")
    Dim iDocId As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("DocID")) Then iDocId = reader.Item("DocID")
    Dim iReceiptId As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("ReceiptID")) Then iReceiptId = reader.Item("ReceiptID")
    Dim sCeremonyType As String = reader.Item("CeremonyType") & ""
    Dim bAreApplicantsRelated As Boolean = reader.Item("AreApplicantsRelated")
    Dim sMaritalStatus As String = reader.Item("MaritalStatus") & ""
    Dim sHowRelated As String = reader.Item("HowRelated") & ""
    Dim sCeremonyCity As String = reader.Item("CeremonyCity") & ""
    Dim sCeremonyCounty As String = reader.Item("CeremonyCounty") & ""
    Dim iRecordedDocId As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("RecordedDocID")) Then iRecordedDocId = reader.Item("RecordedDocID")
    Dim iCeremonyState As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("CeremonyState")) Then iCeremonyState = reader.Item("CeremonyState")
    Dim dReturnedDate As Nullable(Of Date) = Nothing
    If Not IsDBNull(reader.Item("ReturnedDate")) Then dReturnedDate = reader.Item("ReturnedDate")
    Dim iReturnedBy As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("ReturnedBy")) Then iReturnedBy = reader.Item("ReturnedBy")
    Dim sReturnedByTitle As String = reader.Item("ReturnedByTitle") & ""
    Dim sResidenceStreet As String = reader.Item("ResidenceStreet") & ""
    Dim sResidenceCity As String = reader.Item("ResidenceCity") & ""
    Dim iResidenceState As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("ResidenceState")) Then iResidenceState = reader.Item("ResidenceState")
    Dim sResidenceZip As String = reader.Item("ResidenceZip") & ""
    ' HadCounseling, FiveDayWaiver, ThreeDayWaiver and IsResident are read as Nullable(Of
    ' Boolean), unlike PrintStats and AreApplicantsRelated, which must hold a value.
    Dim bHadCounseling As Nullable(Of Boolean) = Nothing
    If Not IsDBNull(reader.Item("HadCounseling")) Then bHadCounseling = reader.Item("HadCounseling")
    Dim dIssueDate As Nullable(Of Date) = Nothing
    If Not IsDBNull(reader.Item("IssueDate")) Then dIssueDate = reader.Item("IssueDate")
    Dim sMarriageLocation As String = reader.Item("MarriageLocation") & ""
    Dim dRecordedDate As Nullable(Of Date) = Nothing
    If Not IsDBNull(reader.Item("RecordedDate")) Then dRecordedDate = reader.Item("RecordedDate")
    Dim iRecordedBy As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("RecordedBy")) Then iRecordedBy = reader.Item("RecordedBy")
    Dim sRecordedByTitle As String = reader.Item("RecordedByTitle") & ""
    Dim sMailToStreet As String = reader.Item("MailToStreet") & ""
    Dim sMailToCity As String = reader.Item("MailToCity") & ""
    Dim iMailToState As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("MailToState")) Then iMailToState = reader.Item("MailToState")
    Dim sMailToZip As String = reader.Item("MailToZip") & ""
    Dim sCeremonyPerformedBy As String = reader.Item("CeremonyPerformedBy") & ""
    Dim iMarriageType As Nullable(Of Integer) = Nothing
    If Not IsDBNull(reader.Item("MarriageType")) Then iMarriageType = reader.Item("MarriageType")
    Dim bFiveDayWaiver As Nullable(Of Boolean) = Nothing
    If Not IsDBNull(reader.Item("FiveDayWaiver")) Then bFiveDayWaiver = reader.Item("FiveDayWaiver")
    Dim bThreeDayWaiver As Nullable(Of Boolean) = Nothing
    If Not IsDBNull(reader.Item("ThreeDayWaiver")) Then bThreeDayWaiver = reader.Item("ThreeDayWaiver")
    Dim bIsResident As Nullable(Of Boolean) = Nothing
    If Not IsDBNull(reader.Item("IsResident")) Then bIsResident = reader.Item("IsResident")
    Dim sMOMSApplicationID As String = reader.Item("MOMSApplicationID") & ""
    Dim sMasterControlNumber As String = reader.Item("MasterControlNumber") & ""
    Dim sContactEmailAddress As String = reader.Item("ContactEmailAddress") & ""
    ' LastModDateTime can come back empty here, yet parameters sends it without a null substitute
    ' on the way out.
    Dim dLastModDateTime As Nullable(Of Date) = Nothing
    If Not IsDBNull(reader.Item("LastModDateTime")) Then dLastModDateTime = reader.Item("LastModDateTime")

    ' The assignments follow the column reads one for one; adding a column means adding both a
    ' read above and an assignment here.
    l.ID = iId
    l.LicenseNumber = sLicenseNumber
    l.ApplicationDate = dApplicationDate
    l.MarriageDate = dMarriageDate
    l.IssuedBy = iIssuedBy
    l.IssuedByTitle = sIssuedByTitle
    l.IssuedByCounty = sIssuedByCounty
    l.PrintStats = bPrintStats
    l.DocID = iDocId
    l.ReceiptID = iReceiptId
    l.CeremonyType = sCeremonyType
    l.AreApplicantsRelated = bAreApplicantsRelated
    l.MaritalStatus = sMaritalStatus
    l.HowRelated = sHowRelated
    l.CeremonyCity = sCeremonyCity
    l.CeremonyCounty = sCeremonyCounty
    l.RecordedDocID = iRecordedDocId
    l.CeremonyState = iCeremonyState
    l.ReturnedDate = dReturnedDate
    l.ReturnedBy = iReturnedBy
    l.ReturnedByTitle = sReturnedByTitle
    l.ResidenceStreet = sResidenceStreet
    l.ResidenceCity = sResidenceCity
    l.ResidenceState = iResidenceState
    l.ResidenceZip = sResidenceZip
    ' The HadCounseling column lands in HadCounciling and, below, RecordedByTitle lands in
    ' RecordeByTitle, mirroring the mapping in parameters.
    l.HadCounciling = bHadCounseling
    l.IssueDate = dIssueDate
    l.MarriageLocation = sMarriageLocation
    l.RecordedDate = dRecordedDate
    l.RecordedBy = iRecordedBy
    l.RecordeByTitle = sRecordedByTitle
    l.MailToStreet = sMailToStreet
    l.MailToCity = sMailToCity
    l.MailToState = iMailToState
    l.MailToZip = sMailToZip
    l.CeremonyPerformedBy = sCeremonyPerformedBy
    l.MarriageType = iMarriageType
    l.FiveDayWaiver = bFiveDayWaiver
    l.ThreeDayWaiver = bThreeDayWaiver
    l.IsResident = bIsResident
    l.MOMSApplicationID = sMOMSApplicationID
    l.MasterControlNumber = sMasterControlNumber
    l.ContactEmailAddress = sContactEmailAddress
    l.LastModDateTime = dLastModDateTime

    ' The caller receives a fully populated license in which every text field is non-Nothing and
    ' every optional value is either set or an empty Nullable.
    Return l
  End Function
End Class
End Namespace
