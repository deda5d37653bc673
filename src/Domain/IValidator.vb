Namespace Domain
''' <summary>
''' A lookup value: certificate type, consideration type, report, fee, state, user and the like.
''' </summary>
Public Interface IValidator
    Property Name As String
    ReadOnly Property Value As Integer
    Property IsActive As Boolean
    Property ShouldDelete As Boolean
End Interface
End Namespace
