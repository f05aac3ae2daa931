' Reads and writes rows of the Documents table for the Domain.Document entity, using
' ADocumentProvider's query, insert and update helpers. GetDocument looks up one row by document
' number and department, and DocumentCreator turns that reader row into a Document. The insert
' paths (StoreDocument and StoreDocuments) send the tSql statement, and UpdateDocument sends its
' own UPDATE. Both use the parameter list built by parameters(), so the parameter names in the SQL
' text and in parameters() must stay in step. A Document that is read through DocumentCreator and
' written back goes through the NULL-to-default conversions of both methods.
Namespace DataAccess
Public Class DocumentProvider
    Inherits ADocumentProvider

    ''' <summary>
    ''' The connection string goes straight to the base class, and this class keeps no state of its
    ''' own.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    ''' <summary>
    ''' The SELECT is built by concatenation. Single quotes in code are doubled so the value stays
    ''' inside the string literal (AB'12 becomes 'AB''12'), and dpt, being an Integer, is appended
    ''' as a number. GetSingleItemQuery maps the matching row through DocumentCreator.
    ''' </summary>
    Public Overrides Function GetDocument(ByVal code As String, ByVal dpt As Integer) As Domain.Document
        Dim Query As String = "SELECT * FROM Documents WHERE Docnumber = '" & Replace(code, "'", "''") & "' AND DepartmentID = " & dpt
        Return Me.GetSingleItemQuery(Of Domain.Document)(Query, AddressOf Me.DocumentCreator)
    End Function

    ''' <summary>
    ''' Runs one INSERT per document, each a separate Insert call with freshly built parameters. No
    ''' transaction is opened here, and the Integer result of each Insert is discarded.
    ''' </summary>
    Public Overrides Sub StoreDocuments(ByVal documents As System.Collections.Generic.IEnumerable(Of Domain.Document))
        For Each document As Domain.Document In documents
            Me.Insert(Of Integer)(tSql(), Me.parameters(document))
        Next
    End Sub

    ''' <summary>
    ''' Used by StoreDocument; it issues the same INSERT as one pass of the StoreDocuments loop.
    ''' </summary>
    Private Sub StoreSingleDocument(ByVal document As Domain.Document)
        Me.Insert(Of Integer)(tSql(), Me.parameters(document))
    End Sub

    Public Overrides Sub StoreDocument(ByVal document As Domain.Document)
        Me.StoreSingleDocument(document)
    End Sub

    Public Overrides Sub UpdateDocument(ByVal document As Domain.Document)
        Dim Sql As String = "UPDATE Documents SET " & _
        "DocNumber = @DocNumber, " & _
        "DepartmentID = @DepartmentID, " & _
        "DocumentDate = @DocDate, " & _
        "RecordDateTime = @RecDateTime, " & _
        "Pages = @Pages, " & _
        "CustomerID = @CustID, " & _
        "Notes = @Notes, " & _
        "InternalNotes = @InternalNotes, " & _
        "Consideration = @Consideration, " & _
        "UCCDesc = @UCCDesc, " & _
        "ReturnTo = @ReturnTo, " & _
        "ReturnAdd1 = @ReturnAdd1, " & _
        "ReturnAdd2 = @ReturnAdd2, " & _
        "ReturnCity = @ReturnCity, " & _
        "ReturnState = @ReturnState, " & _
        "ReturnZip = @ReturnZip, " & _
        "DateReturned = @DateReturned, " & _
        "FileNumber = @FileNumber, " & _
        "CreateDateTime = @DateCreated, " & _
        "CreatorID = @CreatorID, " & _
        "LastModDateTime = @LastModDate, " & _
        "LastModID = @ModID, " & _
        "ReceivedFrom = @ReceivedFrom, " & _
        "Paid = @Paid, " & _
        "ReleasedBy = @ReleasedBy, " & _
        "Exempt = @Exempt, " & _
        "Charged = @Charged, " & _
        "TitleNumber = @TitleNumber, " & _
        "ValidatedDate = @ValidatedDate, " & _
        "eVendorID = @eVendorID, " & _
        "ReceiptID = @ReceiptID, " & _
        "eRecorded = @ERecorded, " & _
        "PrintReturnLabel = @PrintReturnLabels, " & _
        "ExpirationDate = @ExpirationDate, " & _
        "MortgageAmount = @MortgageAmount " & _
        "WHERE DocID = @DocID"

        Me.Update(Sql, Me.parameters(document))
    End Sub

    Private Function parameters(ByVal document As Domain.Document) As List(Of IDbDataParameter)
        Dim Params As New List(Of IDbDataParameter)
        Params.Add(New Parameter("@DocID", document.DocID))
        Params.Add(New Parameter("@DocNumber", document.DocNumber))
        Params.Add(New Parameter("@DepartmentID", document.DepartmentID))
        ' A DocumentDate with no value is sent as SqlDateTime.Null, so the column is stored as
        ' NULL; DateReturned, ValidatedDate and ExpirationDate below follow the same rule.
        Params.Add(New Parameter("@DocDate", DbType.DateTime, If(document.DocumentDate.HasValue, CType(document.DocumentDate.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        Params.Add(New Parameter("@RecDateTime", document.RecordDateTime))
        Params.Add(New Parameter("@Pages", document.Pages))
        Params.Add(New Parameter("@CustId", document.CustomerID))
        Params.Add(New Parameter("@Notes", document.Notes))
        Params.Add(New Parameter("@InternalNotes", document.InternalNotes))
        ' Only positive amounts are stored: a Consideration of 250.00 is stored as 250.00, but 0
        ' or below is sent as NULL. DocumentCreator reads NULL back as 0, so the value round-trips
        ' as 0.
        Params.Add(New Parameter("@Consideration", DbType.Currency, If(document.Consideration.Value > Decimal.Zero, CType(document.Consideration.Value, SqlTypes.SqlDecimal), SqlTypes.SqlDecimal.Null)))
        Params.Add(New Parameter("@UCCDesc", document.UCCDesc))
        Params.Add(New Parameter("@ReturnTo", document.ReturnTo))
        Params.Add(New Parameter("@ReturnAdd1", document.ReturnAdd1))
        Params.Add(New Parameter("@ReturnAdd2", document.ReturnAdd2))
        Params.Add(New Parameter("@ReturnCity", document.ReturnCity))
        Params.Add(New Parameter("@ReturnState", document.ReturnState))
        Params.Add(New Parameter("@ReturnZip", document.ReturnZip))
        Params.Add(New Parameter("@DateReturned", DbType.DateTime, If(document.DateReturned.HasValue, CType(document.DateReturned.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        Params.Add(New Parameter("@FileNumber", document.FileNumber))
        Params.Add(New Parameter("@DateCreated", document.CreateDateTime))
        Params.Add(New Parameter("@CreatorID", document.CreatorID))
        Params.Add(New Parameter("@LastModDate", document.LastModDateTime))
        Params.Add(New Parameter("@ModID", document.LastModID))
        Params.Add(New Parameter("@ReceiptID", document.ReceiptID))
        Params.Add(New Parameter("@ERecorded", document.eRecorded))
        Params.Add(New Parameter("@PrintReturnLabels", document.PrintReturnLabel))
        Params.Add(New Parameter("@ReceivedFrom", document.ReceivedFrom))
        ' Paid uses the same positive-only rule as Consideration, so a Paid of 0 is stored as a
        ' NULL Paid column.
        Params.Add(New Parameter("@Paid", DbType.Currency, If(document.Paid.Value > Decimal.Zero, CType(document.Paid.Value, SqlTypes.SqlDecimal), SqlTypes.SqlDecimal.Null)))
        Params.Add(New Parameter("@ValidatedDate", DbType.DateTime, If(document.ValidatedDate.HasValue, CType(document.ValidatedDate.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        ' An eVendorID of 0 or less is sent as NULL, and DocumentCreator reads NULL as 0, so 0 and
        ' NULL map onto each other.
        Params.Add(New Parameter("@eVendorID", DbType.Int32, If(document.eVendorID.Value > 0, CType(document.eVendorID.Value, SqlTypes.SqlInt32), SqlTypes.SqlInt32.Null)))
        Params.Add(New Parameter("@Exempt", document.Exempt))
        Params.Add(New Parameter("@Charged", document.Charged))
        Params.Add(New Parameter("@ReleasedBy", document.ReleasedBy))
        Params.Add(New Parameter("@TitleNumber", document.TitleNumber))
        Params.Add(New Parameter("@ExpirationDate", DbType.DateTime, If(document.ExpirationDate.HasValue, CType(document.ExpirationDate.Value, SqlTypes.SqlDateTime), SqlTypes.SqlDateTime.Null)))
        ' MortgageAmount follows the same positive-only rule: 150000 is stored as 150000, and 0 is
        ' stored as NULL.
        Params.Add(New Parameter("@MortgageAmount", DbType.Currency, If((document.MortgageAmount > Decimal.Zero), CType(document.MortgageAmount, SqlTypes.SqlDecimal), SqlTypes.SqlDecimal.Null)))

        Return Params
    End Function

    ''' <summary>
    ''' Returns the INSERT used by both store paths. The column list and the VALUES list pair up by
    ''' position, 35 of each, so a column added to one list must be added at the same position in
    ''' the other and in parameters(). DocID is not listed, so its value is left for the database to
    ''' provide.
    ''' </summary>
    Public Function tSql() As String
        Return "INSERT INTO Documents " & _
         "(DocNumber, DepartmentID, DocumentDate, RecordDateTime, Pages, CustomerID, Notes, InternalNotes, Consideration, UCCDesc, ReturnTo, ReturnAdd1, ReturnAdd2, ReturnCity, ReturnState, ReturnZip, " & _
         "DateReturned, FileNumber, CreateDateTime, CreatorID, LastModDateTime, LastModID, ReceivedFrom, Paid, ReleasedBy, Exempt, Charged, TitleNumber, ValidatedDate, eVendorID, ReceiptID, eRecorded, " & _
         "PrintReturnLabel, ExpirationDate, MortgageAmount) VALUES " & _
         "(@DocNumber, @DepartmentID, @DocDate, @RecDateTime, @Pages, @CustID, @Notes, @InternalNotes, @Consideration, @UCCDesc, @ReturnTo, @ReturnAdd1, @ReturnAdd2, @ReturnCity, @ReturnState, @ReturnZip, " & _
         "@DateReturned, @FileNumber, @DateCreated, @CreatorID, @LastModDate, @ModID, @ReceivedFrom, @Paid, @ReleasedBy, @Exempt, @Charged, @TitleNumber, @ValidatedDate, @eVendorID, @ReceiptID, @ERecorded, " & _
         "@PrintReturnLabels, @ExpirationDate, @MortgageAmount)"
    End Function

    ''' <summary>
    ''' Maps one row to a Domain.Document. The String and Boolean columns are read without a DBNull
    ''' check, so those columns must be non-NULL, because converting DBNull to String or Boolean
    ''' throws. Paid, Consideration, MortgageAmount and eVendorID read NULL as 0, which parameters()
    ''' writes back as NULL; the other nullable columns read NULL as Nothing.
    ''' </summary>
    Private Function DocumentCreator(ByVal reader As IDataReader)
        'Create the Document object
        Dim Output As New Domain.Document

        'Get the data out of the reader
        Dim DocID As Integer = reader("DocID")
        Dim DocNumber As String = reader("DocNumber")
        ' A NULL DepartmentID becomes 0, and parameters() writes DepartmentID back unchanged, so
        ' updating such a row stores 0 rather than NULL.
        Dim DptID As Integer = 0
        If Not IsDBNull(reader("DepartmentID")) Then
            DptID = reader("DepartmentID")
        End If
        ' parameters() turns a Nothing DocumentDate, DateReturned, ValidatedDate or ExpirationDate
        ' back into SQL NULL, so these four round-trip unchanged.
        Dim DocumentDate As Date? = Nothing
        If Not IsDBNull(reader("DocumentDate")) Then
            DocumentDate = reader("DocumentDate")
        End If
        Dim RecordDateTime As Date? = Nothing
        If Not IsDBNull(reader("RecordDateTime")) Then
            RecordDateTime = reader("RecordDateTime")
        End If
        ' A NULL CustomerID or ReceiptID stays Nothing, so an update writes it back as NULL.
        Dim CustID As Integer? = Nothing
        If Not IsDBNull(reader("CustomerID")) Then
            CustID = reader("CustomerID")
        End If
        Dim ReceiptID As Integer? = Nothing
        If Not IsDBNull(reader("ReceiptID")) Then
            ReceiptID = reader("ReceiptID")
        End If

        Dim ReceivedFrom As String = reader("ReceivedFrom")
        Dim ReturnTo As String = reader("ReturnTo")
        Dim ReturnAdd1 As String = reader("ReturnAdd1")
        Dim ReturnAdd2 As String = reader("ReturnAdd2")
        Dim ReturnCity As String = reader("ReturnCity")
        Dim ReturnState As String = reader("ReturnState")
        Dim ReturnZip As String = reader("ReturnZip")
        Dim Notes As String = reader("Notes")
        Dim InternalNotes As String = reader("InternalNotes")
        Dim UCCDesc As String = reader("UCCDesc")
        Dim ReleasedBy As String = reader("ReleasedBy")
        Dim FileNumber As String = reader("FileNumber")
        Dim Exempt As Boolean = reader("Exempt")
        Dim Charged As Boolean = reader("Charged")
        Dim TitleNumber As String = reader("TitleNumber")
        Dim CreatorID As Integer? = Nothing
        If Not IsDBNull(reader("CreatorID")) Then
            CreatorID = reader("CreatorID")
        End If
        Dim LastModID As Integer? = Nothing
        If Not IsDBNull(reader("LastModID")) Then
            LastModID = reader("LastModID")
        End If
        Dim PrintReturnLabels As Boolean = reader("PrintReturnLabel")
        Dim ERecorded As Boolean = reader("eRecorded")

        Dim DateReturned As Date? = Nothing
        If Not IsDBNull(reader("DateReturned")) Then
            DateReturned = reader("DateReturned")
        End If

        ' A NULL page count stays Nothing, so it is not read as zero pages.
        Dim Pages As Integer? = Nothing
        If Not IsDBNull(reader("Pages")) Then
            Pages = reader("Pages")
        End If

        Dim Paid As Decimal? = Decimal.Zero
        If Not IsDBNull(reader("Paid")) Then
            Paid = reader("Paid")
        End If

        Dim Consideration As Decimal? = Decimal.Zero
        If Not IsDBNull(reader("Consideration")) Then
            Consideration = reader("Consideration")
        End If

        Dim CreateDateTime As Date? = Nothing
        If Not IsDBNull(reader("CreateDateTime")) Then
            CreateDateTime = reader("CreateDateTime")
        End If

        Dim LastModDateTime As Date? = Nothing
        If Not IsDBNull(reader("LastModDateTime")) Then
            LastModDateTime = reader("LastModDateTime")
        End If

        Dim ValidatedDate As Date? = Nothing
        If Not IsDBNull(reader("ValidatedDate")) Then
            ValidatedDate = reader("ValidatedDate")
        End If

        Dim eVendorID As Integer? = 0
        If Not IsDBNull(reader("eVendorID")) Then
            eVendorID = reader("eVendorID")
        End If

        Dim ExpirationDate As Date? = Nothing
        If Not IsDBNull(reader("ExpirationDate")) Then
            ExpirationDate = reader("ExpirationDate")
        End If

        Dim MortgageAmount As Decimal? = Decimal.Zero
        If Not IsDBNull(reader("MortgageAmount")) Then
            MortgageAmount = reader("MortgageAmount")
        End If

        ' DocID is copied so that UpdateDocument's WHERE clause can find this same row when the
        ' Document is written back.
        Output.DocID = DocID
        Output.DocNumber = DocNumber
        Output.DepartmentID = DptID
        Output.DocumentDate = DocumentDate
        Output.RecordDateTime = RecordDateTime
        Output.CustomerID = CustID
        Output.ReceiptID = ReceiptID
        Output.ReceivedFrom = ReceivedFrom
        Output.ReturnTo = ReturnTo
        Output.ReturnAdd1 = ReturnAdd1
        Output.ReturnAdd2 = ReturnAdd2
        Output.ReturnCity = ReturnCity
        Output.ReturnState = ReturnState
        Output.ReturnZip = ReturnZip
        Output.DateReturned = DateReturned
        Output.Pages = Pages
        Output.Paid = Paid
        Output.Notes = Notes
        Output.InternalNotes = InternalNotes
        Output.Consideration = Consideration
        Output.UCCDesc = UCCDesc
        Output.ReleasedBy = ReleasedBy
        Output.FileNumber = FileNumber
        Output.Exempt = Exempt
        Output.Charged = Charged
        Output.TitleNumber = TitleNumber
        Output.CreateDateTime = CreateDateTime
        Output.CreatorID = CreatorID
        Output.LastModDateTime = LastModDateTime
        Output.LastModID = LastModID
        Output.ValidatedDate = ValidatedDate
        Output.PrintReturnLabel = PrintReturnLabels
        Output.eRecorded = ERecorded
        Output.eVendorID = eVendorID
        Output.ExpirationDate = ExpirationDate
        Output.MortgageAmount = MortgageAmount

        Return Output
    End Function
End Class
End Namespace
