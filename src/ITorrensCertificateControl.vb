Imports AutoTorrensModule.Domain

''' <summary>
''' The certificate screen that ControlHandler gives the host.
''' </summary>
Public Interface ITorrensCertificateControl
    Inherits ITorrensControl

    ReadOnly Property MemorialsControl As ITorrensMemorialsControl
    Sub LoadCertificate(certificate As ITorrensCertificate)
    Function SaveCertificate(saveType As TypeDefinition.TorrensSaveType) As CertificateStorageCriteria
End Interface
