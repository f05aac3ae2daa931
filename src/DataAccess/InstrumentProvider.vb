' Reads and writes instrument definitions in the Instruments table. GetInstrumentByCode builds a
' SELECT by placing the code in a quoted literal and passes it to the inherited
' GetSingleItemQuery. The store methods pair the INSERT text from tSql with the named values from
' parameters and pass them to the inherited Insert, one statement per instrument. Optional
' reference IDs are sent as NULL unless they are positive, and most flags are given an explicit
' Boolean type.
Namespace DataAccess
  Public Class InstrumentProvider
    Inherits AInstrumentProvider

    Public Sub New(ByVal connectionString As String)
      MyBase.New(connectionString)
    End Sub

    Public Overrides Function GetInstrumentByCode(ByVal code As String) As Domain.Instrument
      ' Every single quote in the code is doubled before the code is wrapped in quotes. A code of
      ' O'Neil becomes 'O''Neil', so the code stays one string literal instead of ending it early.
      Return GetSingleItemQuery(Of Domain.Instrument)("SELECT * FROM Instruments WHERE Code = '" + Replace(code, "'", "''") + "'")
    End Function

    Private Sub StoreSingleInstrument(ByVal instrument As Domain.Instrument)
      Me.Insert(Of Integer)(tSql, parameters(instrument))
    End Sub

    Public Overrides Sub StoreInstrument(ByVal instrument As Domain.Instrument)
      StoreSingleInstrument(instrument)
    End Sub

    ''' <summary>
    ''' Each instrument is inserted on its own, in enumeration order; an empty sequence runs no
    ''' statement.
    ''' </summary>
    Public Overrides Sub StoreInstruments(ByVal instruments As System.Collections.Generic.IEnumerable(Of Domain.Instrument))
      For Each instrument In instruments
        Me.Insert(Of Integer)(tSql, parameters(instrument))
      Next
    End Sub

    Private Function parameters(ByVal instrument As Domain.Instrument) As System.Collections.Generic.List(Of System.Data.IDbDataParameter)
      Dim params As New System.Collections.Generic.List(Of System.Data.IDbDataParameter)

      params.Add(New Parameter("@InstrumentID", instrument.Id))
      params.Add(New Parameter("@Name", instrument.Name))
      params.Add(New Parameter("@Code", instrument.Code))
      ' A BookTypeID of 4 is stored as 4, while 0 or a negative value is stored as NULL.
      ' FeeStructureID, FieldGroupID, WorkflowSchemaID, FileNumberGroupID and eRecordingSchemaID
      ' below follow the same rule.
      params.Add(New Parameter("@BookTypeID", DbType.Int32, If(instrument.BookTypeID.Value > 0, instrument.BookTypeID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@Party1", instrument.Party1))
      params.Add(New Parameter("@Party2", instrument.Party2))
      params.Add(New Parameter("@IsDocumentType", DbType.Boolean, instrument.IsDocumentType))

      ' The @Active and @Restricted placeholders take the IsActive and IsRestricted properties, so
      ' the parameter names follow the columns rather than the property names.
      params.Add(New Parameter("@Active", DbType.Boolean, instrument.IsActive))
      params.Add(New Parameter("@CanRelease", DbType.Boolean, instrument.CanRelease))
      params.Add(New Parameter("@Restricted", DbType.Boolean, instrument.IsRestricted))
      params.Add(New Parameter("@ShowMainTab", DbType.Boolean, instrument.ShowMainTab))
      params.Add(New Parameter("@ShowFeeTab", DbType.Boolean, instrument.ShowFeeTab))
      params.Add(New Parameter("@ShowRelatingTab", DbType.Boolean, instrument.ShowRelatingTab))
      params.Add(New Parameter("@ShowLegalsTab", DbType.Boolean, instrument.ShowLegalsTab))
      params.Add(New Parameter("@FeeStructureID", DbType.Int32, If(instrument.FeeStructureID.Value > 0, instrument.FeeStructureID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@FieldGroupID", DbType.Int32, If(instrument.FieldGroupID.Value > 0, instrument.FieldGroupID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@ShowExtendedTab", DbType.Boolean, instrument.ShowExtendedTab))
      params.Add(New Parameter("@ShowAssessorTab", DbType.Boolean, instrument.ShowAssessorTab))
      params.Add(New Parameter("@ShowCollateralTab", DbType.Boolean, instrument.ShowCollateralTab))
      ' DocLabel, DocLabel2 and LienSearch are passed without an explicit DbType, unlike the
      ' Boolean flags around them.
      params.Add(New Parameter("@DocLabel", instrument.DocLabel))
      params.Add(New Parameter("@DocLabel2", instrument.DocLabel2))
      params.Add(New Parameter("@LienSearch", instrument.LienSearch))
      params.Add(New Parameter("@WorkflowSchemaID", If(instrument.WorkflowSchemaID.Value > 0, instrument.WorkflowSchemaID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@SalesReport", DbType.Boolean, instrument.SalesReport))
      params.Add(New Parameter("@eRecord", DbType.Boolean, instrument.eRecord))
      ' The @MortgageReg placeholder feeds the MortgageRegistration column, so the parameter name
      ' and the column name differ. Renaming either side must keep the VALUES list in step.
      params.Add(New Parameter("@MortgageReg", DbType.Boolean, instrument.MortgageReg))
      params.Add(New Parameter("@PT55", DbType.Boolean, instrument.PT55))
      params.Add(New Parameter("@HasLabelsDefined", DbType.Boolean, instrument.HasLabelsDefined))
      params.Add(New Parameter("@ExportToiDoc", DbType.Boolean, instrument.ExportToiDoc))
      params.Add(New Parameter("@FileNumberGroupID", DbType.Int32, If(instrument.FileNumberGroupID.Value > 0, instrument.FileNumberGroupID.Value, System.Data.SqlTypes.SqlInt32.Null)))
      params.Add(New Parameter("@eRecordingSchemaID", DbType.Int32, If(instrument.eRecordingSchemaID.Value > 0, instrument.eRecordingSchemaID.Value, System.Data.SqlTypes.SqlInt32.Null)))

      Return params
    End Function

    ''' <summary>
    ''' Columns are matched to placeholders by position in the statement, so both lists keep the
    ''' same order, and values are matched to placeholders by name.
    ''' </summary>
    Public Function tSql() As String
      ' The statement names thirty columns and thirty placeholders across concatenated pieces, and
      ' no ID column is among them.
      Return ("INSERT INTO Instruments (Name, Code,BookTypeID, Party1, Party2, IsDocumentType, " & "Active, CanRelease, Restricted, ShowMainTab, ShowFeeTab, ShowRelatingTab, ShowLegalsTab, ShowExtendedTab, ShowAssessorTab, ShowCollateralTab, FeeStructureID, FieldGroupID, DocLabel, DocLabel2, LienSearch, WorkflowSchemaID, " & "SalesReport, eRecord, MortgageRegistration, PT55, HasLabelsDefined, ExportToiDoc, FileNumberGroupID, eRecordingSchemaID)" & " VALUES (@Name,@Code,@BookTypeID,@Party1,@Party2, @IsDocumentType,@Active, @CanRelease,@Restricted,@ShowMainTab, @ShowFeeTab, @ShowRelatingTab,@ShowLegalsTab, @ShowExtendedTab, @ShowAssessorTab, @ShowCollateralTab, @FeeStructureID, @FieldGroupID," & " @DocLabel, @DocLabel2, @LienSearch, @WorkflowSchemaID, @SalesReport, @eRecord, @MortgageReg, @PT55, @HasLabelsDefined, @ExportToiDoc, @FileNumberGroupID, @eRecordingSchemaID)")
    End Function
  End Class
End Namespace
