Namespace Domain
''' <summary>
''' Instrument (document type) definition. The optional IDs start at 0, which is stored as NULL.
''' </summary>
Public Class Instrument
    ''' <summary>
    ''' Stays 0 until the instrument is read back; Program prints it after GetInstrumentByCode.
    ''' </summary>
    Public Property Id As Integer
    Public Property Name As String
    ''' <summary>
    ''' Program looks instruments up by this code, for example "WD".
    ''' </summary>
    Public Property Code As String
    Public Property BookTypeID As Integer? = 0
    ''' <summary>
    ''' Party1 and Party2 label the two sides of the instrument, for example "Grantor" and "Grantee"
    ''' in Program.
    ''' </summary>
    Public Property Party1 As String
    Public Property Party2 As String
    Public Property IsDocumentType As Boolean
    ''' <summary>
    ''' Boolean settings start False; Program sets only IsDocumentType, so IsActive stays False.
    ''' </summary>
    Public Property IsActive As Boolean
    Public Property CanRelease As Boolean
    Public Property IsRestricted As Boolean
    Public Property ShowMainTab As Boolean
    Public Property ShowFeeTab As Boolean
    Public Property ShowRelatingTab As Boolean
    Public Property ShowLegalsTab As Boolean
    Public Property FeeStructureID As Integer? = 0
    Public Property FieldGroupID As Integer? = 0
    Public Property ShowExtendedTab As Boolean
    Public Property ShowAssessorTab As Boolean
    Public Property ShowCollateralTab As Boolean
    ''' <summary>
    ''' DocLabel and DocLabel2 start as Nothing, unlike Document's text fields, which start empty.
    ''' </summary>
    Public Property DocLabel As String
    Public Property DocLabel2 As String
    Public Property LienSearch As Boolean
    Public Property WorkflowSchemaID As Integer? = 0
    Public Property SalesReport As Boolean
    Public Property eRecord As Boolean
    Public Property MortgageReg As Boolean
    Public Property PT55 As Boolean
    Public Property HasLabelsDefined As Boolean
    Public Property ExportToiDoc As Boolean
    Public Property FileNumberGroupID As Integer? = 0
    Public Property eRecordingSchemaID As Integer? = 0
End Class
End Namespace
