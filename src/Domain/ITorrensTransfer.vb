Namespace Domain
''' <summary>
''' Most members are read-only, so only Id, CertificateId and TransferredFromIsCancelled can be set
''' directly. Cancellation goes through Cancel, which takes a certificate Id.
''' </summary>
Public Interface ITorrensTransfer
    Property Id As Integer
    Property CertificateId As Integer
    ReadOnly Property TransferredFromId As Integer
    ReadOnly Property TransferredFromParty As String
    ReadOnly Property TransferredToParty As String
    ReadOnly Property TransferredTo As String
    ReadOnly Property TransferDate As Date?
    ReadOnly Property IsKeyIssue As Boolean
    ReadOnly Property IsCancelled As Boolean
    ReadOnly Property CancelledByCertificateId As Integer
    Property TransferredFromIsCancelled As Boolean
    Sub Cancel(certificateId As Integer)
End Interface
End Namespace
