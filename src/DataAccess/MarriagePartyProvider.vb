Imports System.Data.SqlTypes

Namespace DataAccess
    ''' <summary>
    ''' Maps Domain.MarriageParty to and from the MarriageParties table. Inserts go through tSql,
    ''' reads go by licence and type, and updates go by PartyID.
    ''' </summary>
    Public Class MarriagePartyProvider
        Inherits AMarriagePartyProvider

        ''' <summary>
        ''' The connection string goes straight to the AMarriagePartyProvider constructor. This
        ''' class keeps no state of its own, so every method below works only from its arguments and
        ''' the shared base members.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Public Overrides Sub StoreMarriageParty(ByVal marriageParty As Domain.MarriageParty)
            ' Single-object store. It runs the same INSERT text and parameter list as
            ' StoreMarriageParties, so changes to either one apply to both paths.
            StoreSingleMarriageParty(marriageParty)
        End Sub

        ''' <summary>
        ''' The value returned by Insert is not kept, so marriageparty.ID is not changed by
        ''' storing.
        ''' </summary>
        Private Sub StoreSingleMarriageParty(ByVal marriageparty As ConversionStorage.Domain.MarriageParty)
            ' Both tSql and parameters are called anew here, so each insert gets a fresh copy of
            ' the SQL and a new parameter list. Because the result is discarded, an object stored
            ' and then passed straight to UpdateMarriageParty still carries its earlier ID. That
            ' update therefore targets the row with that old PartyID, not the row just inserted.
            Me.Insert(Of Integer)(tSql, parameters(marriageparty))
        End Sub

        ''' <summary>
        ''' Each party is a separate Insert call. An exception stops the loop with the earlier
        ''' parties already sent, and an empty sequence inserts nothing.
        ''' </summary>
        Public Overrides Sub StoreMarriageParties(ByVal marriageparties As System.Collections.Generic.IEnumerable(Of Domain.MarriageParty))
            ' The sequence is enumerated once, in its own order, with no deduplication. The same
            ' party given twice is inserted twice.
            For Each marriageparty In marriageparties
                ' A new parameter list is built on every pass, because each party needs its own
                ' values. The parameter objects from one insert are never reused for the next.
                Me.Insert(Of Integer)(tSql, parameters(marriageparty))
            Next
        End Sub

        ''' <summary>
        ''' The lookup key is the pair LicenseID and Type, not PartyID. Both arguments are Integers,
        ''' so they are concatenated into the SQL as numbers.
        ''' </summary>
        Public Overrides Function GetMarriageParty(ByVal licId As Integer, ByVal typ As Integer) As Domain.MarriageParty
            ' For example, licId 7 and typ 2 give "SELECT * FROM MarriageParties WHERE LicenseID =
            ' 7 AND Type = 2". The creator reads columns by name, so the order of columns from
            ' SELECT * does not matter. Every column the creator names must still exist in the
            ' table.
            Return Me.GetSingleItemQuery(Of Domain.MarriageParty)("SELECT * FROM MarriageParties WHERE LicenseID = " & licId & " AND Type = " & typ, AddressOf MarriagePartyCreator)
        End Function

        ''' <summary>
        ''' This reuses the same parameter list as the INSERT. PartyID is absent from the SET
        ''' clause, so an update can never change a row's PartyID. An object read through
        ''' GetMarriageParty already has ID set from PartyID, so a read-modify-update round trip
        ''' targets the same row.
        ''' </summary>
        Public Overrides Sub UpdateMarriageParty(ByVal marriageparty As Domain.MarriageParty)
            ' Every column is overwritten from the object, including LicenseID and Type. A field
            ' left unset on the object therefore replaces the stored value. The row is chosen only
            ' by PartyID, so marriageparty.ID must hold the stored PartyID.
            Update("UPDATE MarriageParties " & _
                                " SET LicenseID = @LicenseID, Type = @Type, FirstName = @FirstName, MiddleName = " & _
                                " @MiddleName, LastName = @LastName, MaidenName = " & _
                                " @MaidenName, SSN = @SSN, Street = " & _
                                " @Street, City = " & _
                                " @City, State = @State, Zip = @Zip, POB = @POB, DOB = @DOB, MarriageCount = @MarriageCount, DateEnded = @DateEnded, " & _
                                " Education = @Education, College = @College, PrevEndReasonID = @PrevEndReasonID, RaceID = @RaceID, ProofTypeID = @ProofTypeID, BirthPlace = @BirthPlace, CourtType = @CourtType, " & _
                                " PrevMarriageLocation = @PreviousMarriageLocation, County = " & _
                                " @County, ProofDescription = @ProofDescription, BirthName = @BirthName, InCityLimits = @InCityLimits, " & _
                                "AlternateStreet = @AlternateStreet, AlternateCity = @AlternateCity, AlternateState = @AlternateState, AlternateZip = @AlternateZip, AltInCityLimits = @AltInCityLimits, AlternateCounty = @AlternateCounty, AltFirstName = @AltFirstName, AltMiddleName = @AltMiddleName, AltLastName = @AltLastName, PrevFirstName = " & _
                                " @PrevFirstName, PrevMiddleName = @PrevMiddleName, PrevLastName = @PrevLastName, HasFelonyConviction = @HasFelony, FelonyLocation = @FelonyLocation, ApproximateEndDate = " & _
                                " @ApproxEndDate, BirthCity = @BirthCity, BirthCounty = @BirthCounty, TelephoneNumber = @TelephoneNumber, EmailAddress = @EmailAddress, DivorcedLast30 = @DivorcedLast30, EitherMarried = @EitherMarried, DelinquentSupport = @DelinquentSupport, RelatedToApplicant = @RelatedToApplicant, ProofAge = @ProofAge, Gender = @Gender, PreviousPartner = @PreviousPartner, Classification = " & _
                                " @Classification, Suffix = @Suffix, IsFirstMarriage = @IsFirstMarriage, OtherNotMarried = @OtherNotMarried, VoluntaryContribution = @VoluntaryContribution" & _
                                " WHERE PartyID = @MarriagePartyID", parameters(marriageparty))

        End Sub

        Private Function parameters(ByVal marriageparty As Domain.MarriageParty) As List(Of IDbDataParameter)
            Dim p As New List(Of IDbDataParameter)
            ' Only the UPDATE's WHERE clause uses @MarriagePartyID. The INSERT text never names
            ' it.
            p.Add(New Parameter("@MarriagePartyID", marriageparty.ID))
            ' LicenseID and Type are written on both insert and update. Together they form the key
            ' GetMarriageParty searches by, so changing either one moves the row under a different
            ' lookup.
            p.Add(New Parameter("@LicenseID", marriageparty.LicenseID))
            p.Add(New Parameter("@Type", marriageparty.Type))
            ' Text properties are passed as they stand. A property read back from a NULL column
            ' holds "", so it writes "" rather than NULL.
            p.Add(New Parameter("@FirstName", marriageparty.FirstName))
            p.Add(New Parameter("@MiddleName", marriageparty.MiddleName))
            p.Add(New Parameter("@LastName", marriageparty.LastName))
            p.Add(New Parameter("@MaidenName", marriageparty.MaidenName))
            p.Add(New Parameter("@SSN", marriageparty.SSN))
            p.Add(New Parameter("@Street", marriageparty.Street))
            p.Add(New Parameter("@City", marriageparty.City))
            p.Add(New Parameter("@State", marriageparty.State))
            p.Add(New Parameter("@Zip", marriageparty.Zip))
            ' POB is an Integer? on the read side but gets no SqlInt32.Null mapping here, unlike
            ' Education and College.
            p.Add(New Parameter("@POB", marriageparty.POB))
            ' IIf always evaluates both branches and returns Object. A DOB with a value is passed
            ' as a boxed DateTime, and an empty one as SqlDateTime.Null, which stores NULL. Only
            ' DOB, DateEnded, Education and College get this explicit NULL mapping; the other
            ' nullable fields are passed as they are.
            p.Add(New Parameter("@DOB", IIf(marriageparty.DOB.HasValue, marriageparty.DOB, SqlDateTime.Null)))
            ' This uses the same IIf pattern as DOB. A DateEnded with a value becomes a boxed
            ' DateTime, and an empty one becomes SqlDateTime.Null.
            p.Add(New Parameter("@DateEnded", IIf(marriageparty.DateEnded.HasValue, marriageparty.DateEnded, SqlDateTime.Null)))
            ' For example, Education = 3 gives a boxed Integer 3. An Education with no value gives
            ' SqlInt32.Null instead of a boxed Nothing.
            p.Add(New Parameter("@Education", IIf(marriageparty.Education.HasValue, marriageparty.Education, SqlInt32.Null)))
            ' ProofTypeID is added out of column order. Names, not positions, tie these entries to
            ' the placeholders, so the order of the Add calls is free.
            p.Add(New Parameter("@ProofTypeID", marriageparty.ProofTypeID))
            p.Add(New Parameter("@College", IIf(marriageparty.College.HasValue, marriageparty.College, SqlInt32.Null)))
            p.Add(New Parameter("@BirthPlace", marriageparty.BirthPlace))
            p.Add(New Parameter("@CourtType", marriageparty.CourtType))
            ' The property EndReasonID feeds @PrevEndReasonID, which fills the PrevEndReasonID
            ' column. MarriagePartyCreator reads that column back into EndReasonID.
            p.Add(New Parameter("@PrevEndReasonID", marriageparty.EndReasonID))
            ' The placeholder is named @PreviousMarriageLocation, but both SQL texts put it into
            ' the column PrevMarriageLocation.
            p.Add(New Parameter("@PreviousMarriageLocation", marriageparty.PreviousMarriageLocation))
            p.Add(New Parameter("@ProofDescription", marriageparty.ProofDescription))
            p.Add(New Parameter("@BirthName", marriageparty.BirthName))
            ' ResidenceCounty maps to the plain County column, and MarriagePartyCreator reads
            ' County back into ResidenceCounty. AltCounty uses the separate AlternateCounty
            ' column.
            p.Add(New Parameter("@County", marriageparty.ResidenceCounty))
            p.Add(New Parameter("@RaceID", marriageparty.RaceID))
            ' The property name MarrigeCount is used as it stands. It fills the MarriageCount
            ' column.
            p.Add(New Parameter("@MarriageCount", marriageparty.MarrigeCount))
            p.Add(New Parameter("@AltFirstName", marriageparty.AltFirstName))
            p.Add(New Parameter("@AltMiddleName", marriageparty.AltMiddleName))
            p.Add(New Parameter("@AltLastName", marriageparty.AltLastName))
            ' @HasFelony fills the column HasFelonyConviction in both the INSERT and the UPDATE.
            p.Add(New Parameter("@HasFelony", marriageparty.HasFelonyConviction))
            p.Add(New Parameter("@FelonyLocation", marriageparty.FelonyLocation))
            ' ApproximateEndDate is a string property, so it goes to the ApproximateEndDate column
            ' as text with no date conversion.
            p.Add(New Parameter("@ApproxEndDate", marriageparty.ApproximateEndDate))
            ' EitherMarried and the other Boolean? flags are passed without an IIf NULL mapping,
            ' the same as the Integer? codes such as RaceID and Gender.
            p.Add(New Parameter("@EitherMarried", marriageparty.EitherMarried))
            p.Add(New Parameter("@InCityLimits", marriageparty.InCityLimits))
            ' The Alt* address properties map to the Alternate* columns through @Alternate*
            ' placeholders. AltInCityLimits, by contrast, keeps its short name in the column.
            p.Add(New Parameter("@AlternateStreet", marriageparty.AltStreet))
            p.Add(New Parameter("@AlternateCity", marriageparty.AltCity))
            p.Add(New Parameter("@AlternateState", marriageparty.AltState))
            p.Add(New Parameter("@AlternateZip", marriageparty.AltZip))
            p.Add(New Parameter("@AlternateCounty", marriageparty.AltCounty))
            ' AltInCityLimits is the alternate-address counterpart of InCityLimits. Both are read
            ' back as Boolean?.
            p.Add(New Parameter("@AltInCityLimits", marriageparty.AltInCityLimits))
            p.Add(New Parameter("@PrevLastName", marriageparty.PrevLastName))
            p.Add(New Parameter("@PrevFirstName", marriageparty.PrevFirstName))
            p.Add(New Parameter("@PrevMiddleName", marriageparty.PrevMiddleName))
            ' IsFirstMarriage, OtherNotMarried and VoluntaryContribution are the last three INSERT
            ' columns. The VALUES list must end with the same three, in the same order.
            p.Add(New Parameter("@IsFirstMarriage", marriageparty.IsFirstMarriage))
            p.Add(New Parameter("@OtherNotMarried", marriageparty.OtherNotMarried))
            p.Add(New Parameter("@VoluntaryContribution", marriageparty.VoluntaryContribution))
            ' PreviousPartner is text, while the neighbouring Classification and Gender are read
            ' as Integer?.
            p.Add(New Parameter("@PreviousPartner", marriageparty.PreviousPartner))
            p.Add(New Parameter("@Classification", marriageparty.Classification))
            p.Add(New Parameter("@Gender", marriageparty.Gender))
            p.Add(New Parameter("@ProofAge", marriageparty.ProofAge))
            p.Add(New Parameter("@RelatedToApplicant", marriageparty.RelatedToApplicant))
            p.Add(New Parameter("@DelinquentSupport", marriageparty.DelinquentSupport))
            p.Add(New Parameter("@DivorcedLast30", marriageparty.DivorcedLast30))
            p.Add(New Parameter("@EmailAddress", marriageparty.EmailAddress))
            ' The property Telephone maps to the TelephoneNumber column through @TelephoneNumber.
            p.Add(New Parameter("@TelephoneNumber", marriageparty.Telephone))
            p.Add(New Parameter("@BirthCounty", marriageparty.BirthCounty))
            p.Add(New Parameter("@BirthCity", marriageparty.BirthCity))
            ' Suffix is the last entry added but not the last INSERT column. Again, only the names
            ' have to line up.
            p.Add(New Parameter("@Suffix", marriageparty.Suffix))

            ' A new list is returned on each call, so the caller owns it and no parameter objects
            ' are shared between commands.
            Return p
        End Function

        ''' <summary>
        ''' Builds the INSERT text shared by StoreSingleMarriageParty and StoreMarriageParties.
        ''' </summary>
        Public Function tSql() As String
            ' The column list and the VALUES list match by position, so both must keep the same
            ' order and count. For example, the 13th column, DOB, takes the 13th value, @DOB.
            ' PartyID is not in the list, so the @MarriagePartyID parameter from the shared list
            ' goes unused here.
            Return "INSERT INTO MarriageParties " & _
            "(LicenseID, Type, FirstName, MiddleName, LastName, MaidenName, SSN, Street, City, State, Zip, POB, " & _
            "DOB, MarriageCount, DateEnded, Education, " & _
            " College, PrevEndReasonID, RaceID, ProofTypeID, BirthPlace, CourtType, PrevMarriageLocation, County, " & _
            "ProofDescription, BirthName, InCityLimits, AlternateStreet, " & _
            "AlternateCity, AlternateState, AlternateZip, AltInCityLimits, AlternateCounty, AltFirstName, AltMiddleName, AltLastName, " & _
            "PrevFirstName, PrevMiddleName, PrevLastName, HasFelonyConviction, FelonyLocation, ApproximateEndDate, " & _
            "BirthCity, BirthCounty, TelephoneNumber, EmailAddress, DivorcedLast30, EitherMarried, DelinquentSupport, RelatedToApplicant, ProofAge, Gender, PreviousPartner, Classification, " & _
            "Suffix, IsFirstMarriage, OtherNotMarried, VoluntaryContribution" & _
            ")" & _
            "VALUES " & _
            "(@LicenseID, @Type, @FirstName, @MiddleName, @LastName, @MaidenName, @SSN, @Street, @City, @State, @Zip, @POB, " & _
            "@DOB, @MarriageCount, @DateEnded, @Education, @College, @PrevEndReasonID, @RaceID, @ProofTypeID, @BirthPlace, @CourtType, " & _
            "@PreviousMarriageLocation, @County, @ProofDescription, @BirthName, @InCityLimits, @AlternateStreet, @AlternateCity, @AlternateState, @AlternateZip, @AltInCityLimits, @AlternateCounty, " & _
            "@AltFirstName, @AltMiddleName, @AltLastName, @PrevFirstName, @PrevMiddleName, @PrevLastName, @HasFelony, @FelonyLocation, @ApproxEndDate, @BirthCity, @BirthCounty, @TelephoneNumber, @EmailAddress, " & _
            "@DivorcedLast30, @EitherMarried, @DelinquentSupport, @RelatedToApplicant, @ProofAge, @Gender, @PreviousPartner, @Classification," & _
            "@Suffix, @IsFirstMarriage, @OtherNotMarried, @VoluntaryContribution)"
        End Function

        ''' <summary>
        ''' The reader must already be positioned on a row. Every column is fetched by name, and
        ''' several are fetched twice: once for the IsDBNull test and once for the value.
        ''' </summary>
        Private Function MarriagePartyCreator(ByVal reader As IDataReader) As Object
            ' This returns Object so it can be passed with AddressOf as the row creator for
            ' GetSingleItemQuery. It builds one MarriageParty from the reader's current row.
            Dim marriageparty As New ConversionStorage.Domain.MarriageParty()

            ' Text columns are joined with an empty string, so a NULL in the database loads as ""
            ' rather than Nothing, and a later store writes "" back where NULL was. PartyID,
            ' LicenseID and Type are cast straight to Integer, so these three columns must never
            ' be NULL or the read throws.
            Dim pid As Integer = reader("PartyID")
            ' The Object from the reader is converted to Integer when assigned, so a non-numeric
            ' value in LicenseID or Type would also throw here.
            Dim lid As Integer = reader("LicenseID")
            Dim typ As Integer = reader("Type")
            ' FirstName through City are plain text and follow the "" rule. Street, City and Zip
            ' come from the primary address, and the Alt* columns hold a second address.
            Dim fname As String = reader("FirstName") & ""
            Dim mname As String = reader("MiddleName") & ""
            Dim lName As String = reader("LastName") & ""
            Dim mn As String = reader("MaidenName") & ""
            Dim ssn As String = reader("SSN") & ""
            Dim street As String = reader("Street") & ""
            Dim city As String = reader("City") & ""
            ' Nullable columns use the IsDBNull check, so NULL stays Nothing instead of failing
            ' the cast to a value type.
            Dim state As Integer? = Nothing
            ' State is read as a nullable Integer code, while Zip just below stays text. A NULL
            ' State leaves Nothing, and a stored value such as 5 becomes 5.
            If Not IsDBNull(reader("State")) Then state = reader("State")
            ' Zip is read as text, so a value with a leading zero keeps it. On store, Zip goes
            ' back through @Zip as the same string.
            Dim zip As String = reader("Zip") & ""
            Dim pob As Integer? = Nothing
            ' POB follows the IsDBNull pattern. A NULL POB stays Nothing, and parameters later
            ' passes that Nothing as it is, with no SqlInt32.Null mapping.
            If Not IsDBNull(reader("POB")) Then pob = reader("POB")
            Dim dob As DateTime? = Nothing
            If Not IsDBNull(reader("DOB")) Then dob = reader("DOB")
            Dim marrigecount As Integer? = Nothing
            ' The MarriageCount column is loaded into the local marrigecount and later into the
            ' property MarrigeCount.
            If Not IsDBNull(reader("MarriageCount")) Then marrigecount = reader("MarriageCount")
            Dim dateEnded As DateTime? = Nothing
            If Not IsDBNull(reader("DateEnded")) Then dateEnded = reader("DateEnded")
            Dim education As Integer? = Nothing
            If Not IsDBNull(reader("Education")) Then education = reader("Education")
            Dim college As Integer? = Nothing
            If Not IsDBNull(reader("College")) Then college = reader("College")
            Dim endReasonID As Integer? = Nothing
            ' The PrevEndReasonID column is read into endReasonID, which matches the EndReasonID
            ' property used by parameters.
            If Not IsDBNull(reader("PrevEndReasonID")) Then endReasonID = reader("PrevEndReasonID")
            Dim race As Integer? = Nothing
            If Not IsDBNull(reader("RaceID")) Then race = reader("RaceID")
            Dim proof As Integer? = Nothing
            If Not IsDBNull(reader("ProofTypeID")) Then proof = reader("ProofTypeID")
            ' BirthPlace and CourtType are text here, even though ProofTypeID and RaceID just
            ' above are nullable Integer codes.
            Dim bplace As String = reader("Birthplace") & ""
            Dim court As String = reader("CourtType") & ""
            Dim prevmarriage As String = reader("PrevMarriageLocation") & ""
            Dim county As String = reader("County") & ""
            Dim pd As String = reader("ProofDescription") & ""
            Dim bn As String = reader("BirthName") & ""
            ' The Boolean? flags use the same IsDBNull guard, so the three states NULL, false and
            ' true all survive the read.
            Dim ic As Boolean? = Nothing
            If Not IsDBNull(reader("InCityLimits")) Then ic = reader("InCityLimits")
            Dim altStreet As String = reader("AlternateStreet") & ""
            Dim altCity As String = reader("AlternateCity") & ""
            ' AlternateState mirrors State: it is a nullable Integer, read separately from the
            ' text AlternateStreet, AlternateCity and AlternateZip.
            Dim altState As Integer? = Nothing
            If Not IsDBNull(reader("AlternateState")) Then altState = reader("AlternateState")
            Dim altzip As String = reader("AlternateZip") & ""
            Dim altic As Boolean? = Nothing
            If Not IsDBNull(reader("AltInCityLimits")) Then altic = reader("AltInCityLimits")
            Dim altcounty As String = reader("AlternateCounty") & ""
            Dim altfirstname As String = reader("AltFirstName") & ""
            Dim altmiddlename As String = reader("AltMiddleName") & ""
            Dim altlastname As String = reader("AltLastName") & ""
            Dim prevfirstname As String = reader("PrevFirstName") & ""
            Dim prevmiddlename As String = reader("PrevMiddleName") & ""
            Dim prevlastname As String = reader("PrevLastName") & ""
            Dim hasfelony As Boolean? = Nothing
            ' The HasFelonyConviction column fills the local hasfelony. The write side names the
            ' same value @HasFelony.
            If Not IsDBNull(reader("HasFelonyConviction")) Then hasfelony = reader("HasFelonyConviction")
            Dim felonylocation As String = reader("FelonyLocation") & ""
            ' ApproximateEndDate is read as free text, unlike DateEnded, which is a nullable
            ' DateTime.
            Dim approxenddate As String = reader("ApproximateEndDate") & ""
            ' BirthCity and BirthCounty are separate text columns from BirthPlace, and each is
            ' read and written on its own.
            Dim brthcity As String = reader("BirthCity") & ""
            Dim brthcounty As String = reader("BirthCounty") & ""
            Dim telephone As String = reader("TelephoneNumber") & ""
            Dim email As String = reader("EmailAddress") & ""
            ' Suffix is read among the text columns but assigned later, after ProofAge. The
            ' assignment order has no effect, because all values are already held in locals.
            Dim suffix As String = reader("Suffix") & ""
            Dim divorcedlast30 As Boolean? = Nothing
            If Not IsDBNull(reader("DivorcedLast30")) Then divorcedlast30 = reader("DivorcedLast30")
            Dim either As Boolean? = Nothing
            If Not IsDBNull(reader("EitherMarried")) Then either = reader("EitherMarried")
            Dim del As Boolean? = Nothing
            If Not IsDBNull(reader("DelinquentSupport")) Then del = reader("DelinquentSupport")
            Dim rel As Boolean? = Nothing
            If Not IsDBNull(reader("RelatedToApplicant")) Then rel = reader("RelatedToApplicant")
            Dim proofage As Integer? = Nothing
            ' ProofAge, Gender and Classification are nullable Integer codes. A NULL stays Nothing
            ' rather than becoming 0.
            If Not IsDBNull(reader("ProofAge")) Then proofage = reader("ProofAge")
            Dim gender As Integer? = Nothing
            If Not IsDBNull(reader("Gender")) Then gender = reader("Gender")
            Dim classification As Integer? = Nothing
            If Not IsDBNull(reader("Classification")) Then classification = reader("Classification")
            ' PreviousPartner is text, so NULL becomes "" like the other string columns.
            Dim prevpartner As String = reader("PreviousPartner") & ""
            Dim firstMarriage As Boolean? = Nothing
            ' The IsDBNull check and the value read name the same column in different letter case.
            If Not IsDBNull(reader("IsFirstMarriage")) Then firstMarriage = reader("IsFirstmarriage")
            Dim notmarried As Boolean? = Nothing
            If Not IsDBNull(reader("OtherNotMarried")) Then notmarried = reader("OtherNotMarried")
            Dim voluntaryCont As Boolean? = Nothing
            If Not IsDBNull(reader("VoluntaryContribution")) Then voluntaryCont = reader("VoluntaryContribution")

            ' The properties are assigned only after every column has been read, so a failed read
            ' or cast throws before a partly filled object is returned.
            marriageparty.ID = pid
            ' LicenseID and Type come back exactly as stored, so they match the licId and typ that
            ' GetMarriageParty queried with.
            marriageparty.LicenseID = lid
            marriageparty.Type = typ
            marriageparty.FirstName = fname
            marriageparty.MiddleName = mname
            marriageparty.LastName = lName
            marriageparty.MaidenName = mn
            marriageparty.SSN = ssn
            marriageparty.Street = street
            marriageparty.City = city
            ' State keeps Nothing for a NULL column. On a later store it goes to @State as it is.
            marriageparty.State = state
            marriageparty.Zip = zip
            marriageparty.POB = pob
            ' A NULL DOB stays Nothing here. parameters then turns it back into SqlDateTime.Null,
            ' so NULL survives a read-then-write round trip.
            marriageparty.DOB = dob
            marriageparty.MarrigeCount = marrigecount
            marriageparty.DateEnded = dateEnded
            marriageparty.Education = education
            marriageparty.College = college
            ' EndReasonID receives the PrevEndReasonID column, which is the reverse of the mapping
            ' in parameters.
            marriageparty.EndReasonID = endReasonID
            marriageparty.RaceID = race
            marriageparty.ProofTypeID = proof
            marriageparty.BirthPlace = bplace
            marriageparty.CourtType = court
            marriageparty.PreviousMarriageLocation = prevmarriage
            ' ResidenceCounty receives the County column, matching the @County entry on the write
            ' side.
            marriageparty.ResidenceCounty = county
            marriageparty.ProofDescription = pd
            marriageparty.BirthName = bn
            marriageparty.InCityLimits = ic
            marriageparty.AltStreet = altStreet
            marriageparty.AltCity = altCity
            marriageparty.AltState = altState
            marriageparty.AltZip = altzip
            marriageparty.AltInCityLimits = altic
            marriageparty.AltCounty = altcounty
            marriageparty.AltFirstName = altfirstname
            marriageparty.AltMiddleName = altmiddlename
            marriageparty.AltLastName = altlastname
            marriageparty.PrevFirstName = prevfirstname
            marriageparty.PrevMiddleName = prevmiddlename
            marriageparty.PrevLastName = prevlastname
            marriageparty.HasFelonyConviction = hasfelony
            marriageparty.FelonyLocation = felonylocation
            ' ApproximateEndDate receives the raw text, which is "" for NULL, with no date
            ' parsing.
            marriageparty.ApproximateEndDate = approxenddate
            marriageparty.BirthCity = brthcity
            marriageparty.BirthCounty = brthcounty
            ' Telephone receives the TelephoneNumber column, the reverse of the @TelephoneNumber
            ' mapping.
            marriageparty.Telephone = telephone
            marriageparty.EmailAddress = email
            marriageparty.DivorcedLast30 = divorcedlast30
            marriageparty.EitherMarried = either
            marriageparty.DelinquentSupport = del
            marriageparty.RelatedToApplicant = rel
            marriageparty.ProofAge = proofage
            marriageparty.Suffix = suffix
            marriageparty.Gender = gender
            marriageparty.Classification = classification
            marriageparty.PreviousPartner = prevpartner
            ' The last three flags, including IsFirstMarriage, hold Nothing when their columns are
            ' NULL. They are written back unchanged by parameters.
            marriageparty.IsFirstMarriage = firstMarriage
            marriageparty.OtherNotMarried = notmarried
            marriageparty.VoluntaryContribution = voluntaryCont

            ' The object now carries ID from PartyID, so it can go straight to UpdateMarriageParty
            ' without any further setup.
            Return marriageparty
        End Function

    End Class

End Namespace
