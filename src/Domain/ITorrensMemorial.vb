Namespace Domain
''' <summary>
''' A memorial exposed for display and saving. Its dates and consideration come only as text, and
''' TemporaryId tells apart memorials whose stored Id is still 0.
''' </summary>
Public Interface ITorrensMemorial
    Property Id As Integer
    ReadOnly Property TemporaryId As Guid
    Property DocumentId As Integer
    Property DocumentNumber As String
    Property InstrumentType As String
    ReadOnly Property DocumentDateText As String
    ReadOnly Property RecordDateText As String
    ReadOnly Property ConsiderationText As String
    Property Notes As String
    Property Signature As String
    Property RunningFavor As String
    Property SortOrder As Integer
End Interface
End Namespace
