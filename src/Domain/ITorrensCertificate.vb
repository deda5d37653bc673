Namespace Domain
''' <summary>
''' Number and IsNumberAssigned are separate members, so a number can be held without being
''' assigned. In TorrensCertificate, AssignNumber and RemoveNumber change both together, and
''' AddMemorial and AddTransfer skip items already held.
''' </summary>
Public Interface ITorrensCertificate
    Property Id As Integer
    Property Number As String
    ReadOnly Property IsNumberAssigned As Boolean
    Sub AssignNumber(number As String)
    Sub RemoveNumber()
    Property Status As TorrensStatusType
    Property CertificateDate As Date
    Property CertificateTypeId As Integer
    Property ConsiderationTypeId As Integer
    Property RecordedDocumentId As Integer
    ReadOnly Property Memorials As List(Of ITorrensMemorial)
    ReadOnly Property Transfers As List(Of ITorrensTransfer)
    Sub AddMemorial(memorial As ITorrensMemorial)
    Sub AddTransfer(transfer As ITorrensTransfer)
End Interface
End Namespace
