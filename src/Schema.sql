-- Tables that the ConversionStorage providers write and read. One batch: no GO lines.

CREATE TABLE AssessorNumbers (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    AssessorNumber VARCHAR(255),
    FromReceipt BIT
);

CREATE TABLE BirthAndDeath (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    Mother VARCHAR(255),
    Father VARCHAR(255),
    Gender VARCHAR(255),
    SSN VARCHAR(255),
    BirthDate DATETIME,
    DeathDate DATETIME,
    City VARCHAR(255),
    County VARCHAR(255),
    RecordType VARCHAR(255),
    FirstName VARCHAR(255),
    MiddleName VARCHAR(255),
    LastName VARCHAR(255),
    PlaceOfDeath VARCHAR(255),
    Cemetery VARCHAR(255),
    Suffix VARCHAR(255),
    Plot VARCHAR(255),
    Informant VARCHAR(255)
);

CREATE TABLE BookVaultImages (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    BookVaultListingID INT,
    RelativePath VARCHAR(255),
    FileName VARCHAR(255),
    PageNumber INT,
    CreatedDocID INT
);

CREATE TABLE BookVaultListings (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    Name VARCHAR(255),
    ParentID INT,
    Restricted BIT,
    Active BIT
);

CREATE TABLE Cities (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    CityName VARCHAR(255)
);

CREATE TABLE Collateral (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    [Year] VARCHAR(255),
    Make VARCHAR(255),
    VIN VARCHAR(255),
    Notes VARCHAR(4000)
);

CREATE TABLE ConversionKey (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    DocumentID VARCHAR(255),
    Department VARCHAR(255),
    AttachmentID VARCHAR(255)
);

CREATE TABLE ConversionLog (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    DocNumber VARCHAR(255),
    OriginalValue VARCHAR(4000),
    NewValue VARCHAR(4000),
    Exception VARCHAR(4000),
    InnerException VARCHAR(4000),
    Comment VARCHAR(4000),
    Type VARCHAR(255),
    ConversionSection VARCHAR(255),
    ActionTaken VARCHAR(255),
    EventTime DATETIME
);

CREATE TABLE CustomFieldValues (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    FieldID INT,
    DocID INT,
    FieldValue VARCHAR(4000)
);

CREATE TABLE Customers (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    [Name] VARCHAR(255),
    Address1 VARCHAR(255),
    Address2 VARCHAR(255),
    City VARCHAR(255),
    State VARCHAR(255),
    Zip VARCHAR(255),
    Phone VARCHAR(255),
    Fax VARCHAR(255),
    Email VARCHAR(255),
    Credit MONEY,
    Debit MONEY,
    Limit MONEY,
    Active BIT,
    AccountType INT,
    PrintReturnLabels BIT,
    ExternalID VARCHAR(255),
    Contact VARCHAR(255),
    Notes VARCHAR(4000)
);

CREATE TABLE Documents (
    DocID INT IDENTITY(1,1) PRIMARY KEY,
    DocNumber VARCHAR(255),
    DepartmentID INT,
    DocumentDate DATETIME,
    RecordDateTime DATETIME,
    Pages INT,
    CustomerID INT,
    Notes VARCHAR(4000),
    InternalNotes VARCHAR(4000),
    Consideration MONEY,
    UCCDesc VARCHAR(4000),
    ReturnTo VARCHAR(255),
    ReturnAdd1 VARCHAR(255),
    ReturnAdd2 VARCHAR(255),
    ReturnCity VARCHAR(255),
    ReturnState VARCHAR(255),
    ReturnZip VARCHAR(255),
    DateReturned DATETIME,
    FileNumber VARCHAR(255),
    CreateDateTime DATETIME,
    CreatorID INT,
    LastModDateTime DATETIME,
    LastModID INT,
    ReceivedFrom VARCHAR(255),
    Paid MONEY,
    ReleasedBy VARCHAR(255),
    Exempt BIT,
    Charged BIT,
    TitleNumber VARCHAR(255),
    ValidatedDate DATETIME,
    eVendorID INT,
    ReceiptID INT,
    eRecorded BIT,
    PrintReturnLabel BIT,
    ExpirationDate DATETIME,
    MortgageAmount MONEY
);

CREATE TABLE EventLog (
    EventID INT IDENTITY(1,1) PRIMARY KEY,
    Title VARCHAR(255),
    UserID INT,
    EventDateTime DATETIME,
    Details VARCHAR(4000),
    ItemType VARCHAR(255),
    ItemID INT,
    Workstation VARCHAR(255),
    DueDateTime DATETIME,
    WorkflowTaskID INT,
    EntryDateTime DATETIME
);

CREATE TABLE HistoricalIndexImages (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    HistoricalIndexListingID INT,
    RelativePath VARCHAR(255),
    FileName VARCHAR(255),
    PageNumber INT
);

CREATE TABLE HistoricalIndexListings (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    Name VARCHAR(255),
    ParentID INT,
    Restricted BIT
);

CREATE TABLE Images (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    RelativePath VARCHAR(255),
    FileName VARCHAR(255),
    PageNumber INT,
    ImageTypeID INT,
    LastModified DATETIME
);

CREATE TABLE Instruments (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    Name VARCHAR(255),
    Code VARCHAR(255),
    BookTypeID INT,
    Party1 VARCHAR(255),
    Party2 VARCHAR(255),
    IsDocumentType BIT,
    Active BIT,
    CanRelease BIT,
    Restricted BIT,
    ShowMainTab BIT,
    ShowFeeTab BIT,
    ShowRelatingTab BIT,
    ShowLegalsTab BIT,
    ShowExtendedTab BIT,
    ShowAssessorTab BIT,
    ShowCollateralTab BIT,
    FeeStructureID INT,
    FieldGroupID INT,
    DocLabel VARCHAR(255),
    DocLabel2 VARCHAR(255),
    LienSearch BIT,
    WorkflowSchemaID INT,
    SalesReport BIT,
    eRecord BIT,
    MortgageRegistration BIT,
    PT55 BIT,
    HasLabelsDefined BIT,
    ExportToiDoc BIT,
    FileNumberGroupID INT,
    eRecordingSchemaID INT
);

CREATE TABLE Legals (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    CityID INT,
    SubdivisionID INT,
    Block VARCHAR(255),
    Lot VARCHAR(255),
    Twp VARCHAR(255),
    Rge VARCHAR(255),
    Sec VARCHAR(255),
    Legal VARCHAR(4000),
    LegalCompare BIGINT,
    Notes VARCHAR(4000),
    Custom1 VARCHAR(255),
    Custom2 VARCHAR(255),
    Custom3 VARCHAR(255),
    SurveyName VARCHAR(255),
    Sort INT,
    Page INT,
    AbstractNumber INT
);

CREATE TABLE MarriageLicenses (
    LicenseID INT IDENTITY(1,1) PRIMARY KEY,
    LicenseNumber VARCHAR(255),
    ApplicationDate DATETIME,
    MarriageDate DATETIME,
    IssuedBy INT,
    IssuedByTitle VARCHAR(255),
    IssuedByCounty VARCHAR(255),
    PrintStats BIT,
    DocID INT,
    ReceiptID INT,
    CeremonyType VARCHAR(255),
    AreApplicantsRelated BIT,
    MaritalStatus VARCHAR(255),
    HowRelated VARCHAR(255),
    CeremonyCity VARCHAR(255),
    CeremonyCounty VARCHAR(255),
    RecordedDocID INT,
    CeremonyState INT,
    ReturnedDate DATETIME,
    ReturnedBy INT,
    ReturnedByTitle VARCHAR(255),
    ResidenceStreet VARCHAR(255),
    ResidenceCity VARCHAR(255),
    ResidenceState INT,
    ResidenceZip VARCHAR(255),
    HadCounseling BIT,
    IssueDate DATETIME,
    MarriageLocation VARCHAR(255),
    RecordedDate DATETIME,
    RecordedBy INT,
    RecordedByTitle VARCHAR(255),
    MailToStreet VARCHAR(255),
    MailToCity VARCHAR(255),
    MailToState INT,
    MailToZip VARCHAR(255),
    CeremonyPerformedBy VARCHAR(255),
    MarriageType INT,
    FiveDayWaiver BIT,
    ThreeDayWaiver BIT,
    IsResident BIT,
    MOMSApplicationID VARCHAR(255),
    MasterControlNumber VARCHAR(255),
    ContactEmailAddress VARCHAR(255),
    LastModDateTime DATETIME
);

CREATE TABLE MarriageParties (
    PartyID INT IDENTITY(1,1) PRIMARY KEY,
    LicenseID INT,
    Type INT,
    FirstName VARCHAR(255),
    MiddleName VARCHAR(255),
    LastName VARCHAR(255),
    MaidenName VARCHAR(255),
    SSN VARCHAR(255),
    Street VARCHAR(255),
    City VARCHAR(255),
    State INT,
    Zip VARCHAR(255),
    POB INT,
    DOB DATETIME,
    MarriageCount INT,
    DateEnded DATETIME,
    Education INT,
    College INT,
    PrevEndReasonID INT,
    RaceID INT,
    ProofTypeID INT,
    BirthPlace VARCHAR(255),
    CourtType VARCHAR(255),
    PrevMarriageLocation VARCHAR(255),
    County VARCHAR(255),
    ProofDescription VARCHAR(255),
    BirthName VARCHAR(255),
    InCityLimits BIT,
    AlternateStreet VARCHAR(255),
    AlternateCity VARCHAR(255),
    AlternateState INT,
    AlternateZip VARCHAR(255),
    AltInCityLimits BIT,
    AlternateCounty VARCHAR(255),
    AltFirstName VARCHAR(255),
    AltMiddleName VARCHAR(255),
    AltLastName VARCHAR(255),
    PrevFirstName VARCHAR(255),
    PrevMiddleName VARCHAR(255),
    PrevLastName VARCHAR(255),
    HasFelonyConviction BIT,
    FelonyLocation VARCHAR(255),
    ApproximateEndDate VARCHAR(255),
    BirthCity VARCHAR(255),
    BirthCounty VARCHAR(255),
    TelephoneNumber VARCHAR(255),
    EmailAddress VARCHAR(255),
    DivorcedLast30 BIT,
    EitherMarried BIT,
    DelinquentSupport BIT,
    RelatedToApplicant BIT,
    ProofAge INT,
    Gender INT,
    PreviousPartner VARCHAR(255),
    Classification INT,
    Suffix VARCHAR(255),
    IsFirstMarriage BIT,
    OtherNotMarried BIT,
    VoluntaryContribution BIT
);

CREATE TABLE MarriagePartyParents (
    ParentID INT IDENTITY(1,1) PRIMARY KEY,
    PartyID INT,
    FirstName VARCHAR(255),
    MiddleName VARCHAR(255),
    LastName VARCHAR(255),
    FullName VARCHAR(255),
    City VARCHAR(255),
    State INT,
    Type INT,
    Location VARCHAR(255),
    POB INT,
    MaidenName VARCHAR(255),
    Address VARCHAR(255),
    Zip VARCHAR(255)
);

CREATE TABLE MarriageWitnesses (
    WitnessID INT IDENTITY(1,1) PRIMARY KEY,
    LicenseID INT,
    Name VARCHAR(255),
    City VARCHAR(255),
    County VARCHAR(255),
    State INT,
    FirstName VARCHAR(255),
    LastName VARCHAR(255),
    Title VARCHAR(255),
    Street VARCHAR(255),
    Zip VARCHAR(255),
    Type INT,
    CredentialsRecorded VARCHAR(255),
    TelephoneNumber VARCHAR(255)
);

CREATE TABLE PartyAddresses (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    PartyID INT,
    Address1 VARCHAR(255),
    Address2 VARCHAR(255),
    City VARCHAR(255),
    State VARCHAR(255),
    Zip VARCHAR(255)
);

CREATE TABLE PartyLookups (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    PartyName VARCHAR(255),
    Address1 VARCHAR(255),
    Address2 VARCHAR(255),
    City VARCHAR(255),
    State VARCHAR(255),
    Zip VARCHAR(255),
    PartyCode VARCHAR(255)
);

CREATE TABLE Parties (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    DocID INT,
    PartyName VARCHAR(255),
    PartyType INT,
    SortOrder INT
);

CREATE TABLE ReceiptItems (
    ReceiptItemID INT IDENTITY(1,1) PRIMARY KEY,
    ReceiptID INT,
    DocID INT,
    InstrumentID INT,
    Description VARCHAR(255),
    ChargeTotal MONEY,
    SortOrder INT,
    DepartmentID INT
);

CREATE TABLE Receipts (
    ReceiptID INT IDENTITY(1,1) PRIMARY KEY,
    CashDrawerID INT,
    ReceiptNumber VARCHAR(255),
    Type VARCHAR(255),
    UserID INT,
    ReceiptDateTime DATETIME,
    Memo VARCHAR(4000),
    CustomerID INT,
    CustomerName VARCHAR(255),
    CustomerAdd1 VARCHAR(255),
    CustomerAdd2 VARCHAR(255),
    CustomerCity VARCHAR(255),
    CustomerState VARCHAR(255),
    CustomerZip VARCHAR(255),
    ReturnName VARCHAR(255),
    ReturnAdd1 VARCHAR(255),
    ReturnAdd2 VARCHAR(255),
    ReturnCity VARCHAR(255),
    ReturnState VARCHAR(255),
    ReturnZip VARCHAR(255),
    Void BIT,
    Printed BIT,
    Changed BIT,
    CreateDateTime DATETIME,
    eRecorded BIT,
    eVendorID INT,
    ePackageID INT
);

CREATE TABLE RelatedDocs (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    RelatedDocID INT,
    DocID INT,
    RelationID INT,
    RelatedDocNumber VARCHAR(255),
    RelatedBook VARCHAR(255),
    RelatedPage VARCHAR(255),
    PartialRelease BIT,
    FullRelease BIT,
    Released BIT,
    SortOrder INT
);

CREATE TABLE Subdivisions (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    SubdivisionName VARCHAR(255),
    SubCode VARCHAR(255),
    CityID INT,
    Description VARCHAR(4000),
    Notes VARCHAR(4000),
    Twp VARCHAR(255),
    Rge VARCHAR(255),
    Sec VARCHAR(255),
    Condo BIT,
    JurisdictionID INT
);

CREATE TABLE Transactions (
    TransactionID INT IDENTITY(1,1) PRIMARY KEY,
    ReceiptID INT,
    ReceiptItemID INT,
    DocumentID INT,
    Amount MONEY,
    PaymentType VARCHAR(255),
    AccountID INT,
    FeeItemID INT,
    RefTransID INT,
    PaymentReference VARCHAR(255),
    POAReceiptID INT,
    TransactionType VARCHAR(255),
    Void BIT
);

CREATE TABLE Users (
    ID INT IDENTITY(1,1) PRIMARY KEY,
    UserName VARCHAR(255),
    FullName VARCHAR(255),
    Password VARCHAR(255),
    CashDrawerID INT,
    Active BIT,
    Internal BIT,
    RequireReceiptLogin BIT,
    WorkflowEnabled BIT,
    LockDeptFilter BIT
);
