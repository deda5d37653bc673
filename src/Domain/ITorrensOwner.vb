Namespace Domain
''' <summary>
''' Exposes nothing but a read-only certificate Id.
''' </summary>
Public Interface ITorrensOwner
    ReadOnly Property TorrensCertificateId As Integer
End Interface
End Namespace
