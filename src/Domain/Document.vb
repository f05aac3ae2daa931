Namespace Domain
''' <summary>
''' One recorded document. Text members start empty rather than Nothing, and Consideration, Paid
''' and eVendorID start at 0, which is stored as NULL.
''' </summary>
Public Class Document
    ''' <summary>
    ''' Stays 0 on a new Document; Program reads it back through GetDocument before linking parties
    ''' and legals to it.
    ''' </summary>
    Public Property DocID As Integer
    ''' <summary>
    ''' DocNumber with DepartmentID is what Program passes to GetDocument, for example "2024-000123"
    ''' and 1.
    ''' </summary>
    Public Property DocNumber As String = String.Empty
    Public Property DepartmentID As Integer
    Public Property DocumentDate As Date?
    ''' <summary>
    ''' Date? fields stay Nothing until set; Program sets only RecordDateTime.
    ''' </summary>
    Public Property RecordDateTime As Date?
    ''' <summary>
    ''' Pages, CustomerID and ReceiptID are Integer?, so an unset count stays Nothing rather than 0.
    ''' </summary>
    Public Property Pages As Integer?
    Public Property CustomerID As Integer?
    Public Property ReceiptID As Integer?
    Public Property ReceivedFrom As String = String.Empty
    Public Property ReturnTo As String = String.Empty
    Public Property ReturnAdd1 As String = String.Empty
    Public Property ReturnAdd2 As String = String.Empty
    Public Property ReturnCity As String = String.Empty
    Public Property ReturnState As String = String.Empty
    Public Property ReturnZip As String = String.Empty
    Public Property DateReturned As Date?
    Public Property Paid As Decimal? = 0
    Public Property Notes As String = String.Empty
    Public Property InternalNotes As String = String.Empty
    Public Property Consideration As Decimal? = 0
    Public Property UCCDesc As String = String.Empty
    Public Property ReleasedBy As String = String.Empty
    Public Property FileNumber As String = String.Empty
    ''' <summary>
    ''' Boolean flags start False, so an unset flag cannot be told apart from a False one.
    ''' </summary>
    Public Property Exempt As Boolean
    Public Property Charged As Boolean
    Public Property TitleNumber As String = String.Empty
    Public Property CreateDateTime As Date?
    Public Property CreatorID As Integer?
    Public Property LastModDateTime As Date?
    Public Property LastModID As Integer?
    Public Property ValidatedDate As Date?
    Public Property PrintReturnLabel As Boolean
    Public Property eRecorded As Boolean
    Public Property eVendorID As Integer? = 0
    Public Property ExpirationDate As Date?
    ''' <summary>
    ''' Unlike Consideration and Paid, MortgageAmount is a plain Decimal: it cannot be Nothing and
    ''' starts at 0.
    ''' </summary>
    Public Property MortgageAmount As Decimal
End Class
End Namespace
