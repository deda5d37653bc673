''' <summary>
''' The certificate screen for the SolroTra_MN control type. No difference from the standard screen
''' is known.
''' </summary>
Public Class TorrensCertificateControl_SolroTra_MN
    Inherits TorrensCertificateControl

End Class
