Imports AutoTorrensModule.Repository
Imports AutoTorrensModule.Domain

''' <summary>
''' Handles the creation of a control to be shared with other modules. 
''' </summary> 
Public Class ControlHandler

    ''' <summary>
    ''' Every call builds a new control.
    ''' </summary>
    Public Shared Function GetTorrensControl() As ITorrensCertificateControl

        Dim ct = AutoTorrensModule.Repository.Options.GetTorrensControlTypeForApplication

        Select Case ct
            Case TypeDefinition.TorrensControlType.Default
                Return New TorrensCertificateControl
            ' WB gets the same standard control as Default; only SolroTra_MN gets its own.
            Case TypeDefinition.TorrensControlType.WB
                Return New TorrensCertificateControl
            Case TypeDefinition.TorrensControlType.SolroTra_MN
                Return New TorrensCertificateControl_SolroTra_MN
            ' Any unlisted setting throws instead of falling back to the standard control.
            Case Else
                Throw New ApplicationException("Auto Torrens Control type unknown")

        End Select

    End Function

End Class
