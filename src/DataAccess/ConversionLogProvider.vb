' Saves conversion log entries to the ConversionLog table. StoreConversionLog and
' StoreConversionLogs both pair the INSERT text from tSql with a per-entry parameter list from
' parameters. They pass the pair to the inherited Insert helper, one call per entry, and the base
' class receives the connection string at construction.
Namespace DataAccess
    Public Class ConversionLogProvider
        Inherits AConversionLogProvider

        Public Sub New(connectionString As String)
            MyBase.New(connectionString)
        End Sub

        Public Overrides Sub StoreConversionLogs(conversionlogs As IEnumerable(Of Domain.ConversionLog))

            ' Entries are written one at a time in enumeration order, each with its own parameter
            ' list. An empty sequence writes nothing.
            For Each conversionlog As Domain.ConversionLog In conversionlogs
                Insert(Of Integer)(Me.tSql, parameters(conversionlog))
            Next
        End Sub

        Private Sub StoreSingleConversionLog(conversionlog As Domain.ConversionLog)
            Me.Insert(Of Integer)(Me.tSql, Me.parameters(conversionlog))
        End Sub

        Public Overrides Sub StoreConversionLog(conversionLog As Domain.ConversionLog)
            Me.StoreSingleConversionLog(conversionLog)
        End Sub

        ''' <summary>
        ''' Builds eleven named parameters, one for each placeholder in tSql. Adding a column to the
        ''' INSERT means adding a parameter of the same name here.
        ''' </summary>
        Public Function parameters(ByVal conversionlog As Domain.ConversionLog) As List(Of IDbDataParameter)
            Dim lst As New List(Of IDbDataParameter)
            lst.Add(New Parameter("@DocID", conversionlog.DocID))
            lst.Add(New Parameter("@DocNumber", conversionlog.DocNumber))
            lst.Add(New Parameter("@OriginalValue", conversionlog.OriginalValue))
            lst.Add(New Parameter("@NewValue", conversionlog.NewValue))
            lst.Add(New Parameter("@Exception", conversionlog.Exception))
            lst.Add(New Parameter("@InnerException", conversionlog.InnerException))
            lst.Add(New Parameter("@Comment", conversionlog.Comment))
            lst.Add(New Parameter("@ConversionSection", conversionlog.ConversionSection))
            lst.Add(New Parameter("@Type", conversionlog.Type))
            lst.Add(New Parameter("@ActionTaken", conversionlog.ActionTaken))
            lst.Add(New Parameter("@EventTime", conversionlog.EventTime))
            Return lst
        End Function


        Public Function tSql() As String
            ' Each placeholder carries its column's name. So Type and ConversionSection line up
            ' with their columns here even though parameters adds them in the opposite order.
            Return "INSERT INTO ConversionLog (DocID, DocNumber, OriginalValue, NewValue, Exception, InnerException, Comment, Type, ConversionSection, ActionTaken, EventTime) Values (@DocID, @DocNumber, @OriginalValue, @NewValue, @Exception, @InnerException, @Comment, @Type, @ConversionSection, @ActionTaken, @EventTime)"
        End Function

    End Class

End Namespace
