' Writes Domain.EventLog entries to the EventLog table through AEventLogProvider's Insert helper.
' StoreEventLogs sends one INSERT per entry, using the parameter list that parameters() maps from
' the entity, so each parameter name in the statement must have a matching entry there.
Namespace DataAccess
Public Class EventLogProvider
    Inherits AEventLogProvider

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Public Overrides Sub StoreEventLogs(ByVal eventlogs As System.Collections.Generic.IEnumerable(Of Domain.EventLog))
        For Each eventlog As Domain.EventLog In eventlogs
            ' Each entry is a separate Insert call, and no transaction is opened here. The ten
            ' columns match the VALUES list by position.
            Me.Insert(Of Integer)("INSERT INTO EventLog (Title, UserID, EventDateTime, Details, ItemType, ItemID, Workstation, DueDateTime, WorkflowTaskID, EntryDateTime) Values (@Title, @UserID, @EventDateTime, @Details, @ItemType, @ItemID, @Workstation, @DueDateTime, @WorkflowTaskID, @EntryDateTime)", Me.parameters(eventlog))
        Next
    End Sub

    Private Function parameters(ByVal eventlog As Domain.EventLog) As List(Of IDbDataParameter)
        'Add the parameters for the event log listing
        Dim Params As New List(Of IDbDataParameter)
        Params.Add(New Parameter("@EventID", eventlog.ID))
        Params.Add(New Parameter("@Title", eventlog.Title))
        Params.Add(New Parameter("@UserID", eventlog.UserID))
        ' IIf evaluates both branches and returns Object, and an EventDateTime with no value is
        ' sent as SqlDateTime.Null, giving a NULL column. DueDateTime and EntryDateTime follow the
        ' same rule.
        Params.Add(New Parameter("@EventDateTime", IIf(eventlog.EventDateTime.HasValue, eventlog.EventDateTime, SqlTypes.SqlDateTime.Null)))
        Params.Add(New Parameter("@Details", eventlog.Details))
        Params.Add(New Parameter("@ItemType", eventlog.ItemType))
        Params.Add(New Parameter("@ItemID", eventlog.ItemID))
        Params.Add(New Parameter("@Workstation", eventlog.WorkStation))
        Params.Add(New Parameter("@DueDateTime", IIf(eventlog.DueDateTime.HasValue, eventlog.DueDateTime, SqlTypes.SqlDateTime.Null)))
        Params.Add(New Parameter("@WorkflowTaskID", eventlog.WorkflowTaskID))
        Params.Add(New Parameter("@EntryDateTime", IIf(eventlog.EntryDateTime.HasValue, eventlog.EntryDateTime, SqlTypes.SqlDateTime.Null)))

        Return Params
    End Function
End Class
End Namespace
