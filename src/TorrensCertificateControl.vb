Imports AutoTorrensModule.Domain

''' <summary>
''' The certificate screen the host gets from ControlHandler: the certificate's number, date and
''' status above its memorials list.
''' </summary>
Public Class TorrensCertificateControl
    Implements ITorrensCertificateControl

    ''' <summary>
    ''' Shown in the number box while the certificate has no number.
    ''' </summary>
    Private Const AutoNumberText As String = "<- auto ->"

    Private _certificate As ITorrensCertificate
    Private _initialFocusControl As Control

    Public Sub New()
        InitializeComponent()
        _initialFocusControl = txtNumber
    End Sub

    Public Property InitialFocusControl As Control Implements ITorrensControl.InitialFocusControl
        Get
            Return _initialFocusControl
        End Get
        Set(value As Control)
            _initialFocusControl = value
        End Set
    End Property

    Public ReadOnly Property MemorialsControl As ITorrensMemorialsControl Implements ITorrensCertificateControl.MemorialsControl
        Get
            Return ctlMemorials
        End Get
    End Property

    ''' <summary>
    ''' Shows the certificate and hands its own memorial list to the memorials control, so what is
    ''' changed on screen is what the save stores.
    ''' </summary>
    Public Sub LoadCertificate(certificate As ITorrensCertificate) Implements ITorrensCertificateControl.LoadCertificate
        _certificate = certificate
        ShowCertificate()
        ctlMemorials.LoadMemorials(certificate.Memorials)
        MemorialsControl.SetSecurity()
    End Sub

    ''' <summary>
    ''' A number typed into the box becomes the certificate's typed number before it is saved.
    ''' </summary>
    Public Function SaveCertificate(saveType As TypeDefinition.TorrensSaveType) As CertificateStorageCriteria Implements ITorrensCertificateControl.SaveCertificate
        If Not _certificate.IsNumberAssigned Then
            _certificate.Number = If(txtNumber.Text = AutoNumberText, String.Empty, txtNumber.Text)
        End If
        Dim criteria As CertificateStorageCriteria = Repository.Torrens.Save(New CertificateStorageCriteria(_certificate, saveType))
        ShowCertificate()
        Return criteria
    End Function

    Private Sub ShowCertificate()
        txtNumber.Text = If(String.IsNullOrEmpty(_certificate.Number), AutoNumberText, _certificate.Number)
        lblDate.Text = _certificate.CertificateDate.ToShortDateString()
        lblStatus.Text = _certificate.Status.ToString()
    End Sub

End Class
