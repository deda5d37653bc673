Namespace Domain
''' <summary>
''' A recorded document whose only settable member is Id. Every date and the consideration may be
''' absent.
''' </summary>
Public Interface ITorrensDocument
    Property Id As Integer
    ReadOnly Property Number As String
    ReadOnly Property RecordDate As Date?
    ReadOnly Property DocumentDate As Date?
    ReadOnly Property InstrumentType As String
    ReadOnly Property Consideration As Decimal?
End Interface
End Namespace
