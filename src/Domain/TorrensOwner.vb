Namespace Domain
''' <summary>
''' The owner of a certificate. A new owner belongs to no certificate (Id 0).
''' </summary>
Public Class TorrensOwner
    Implements ITorrensOwner

    Private _torrensCertificateId As Integer = 0

    Public ReadOnly Property TorrensCertificateId() As Integer Implements ITorrensOwner.TorrensCertificateId
        Get
            Return _torrensCertificateId
        End Get
    End Property

End Class
End Namespace
