Namespace Domain
''' <summary>
''' A read-only log record. Entry and event times are separate nullable dates, so either can be
''' absent.
''' </summary>
Public Interface ILogEntry
    ReadOnly Property Details As String
    ReadOnly Property EntryDateTime As Date?
    ReadOnly Property EventDateTime As Date?
    ReadOnly Property ItemId As Integer
    ReadOnly Property ItemType As TypeDefinition.EventLogType
    ReadOnly Property Title As String
    ReadOnly Property UserID As Integer
    ReadOnly Property Workstation As String
End Interface
End Namespace
