Namespace Domain
''' <summary>
''' One event log entry. A date that was never set is Nothing.
''' </summary>
Public Class EventLog
    Public Property ID As Integer
    Public Property Title As String
    Public Property UserID As Integer
    Public Property EventDateTime As Date?
    Public Property Details As String
    Public Property ItemType As String
    Public Property ItemID As Integer
    Public Property WorkStation As String
    Public Property DueDateTime As Date?
    Public Property WorkflowTaskID As Integer
    Public Property EntryDateTime As Date?
End Class
End Namespace
