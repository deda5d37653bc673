Namespace Domain
''' <summary>
''' Picks how a certificate being processed gets its number.
''' </summary>
Public Class TorrensNumberFactory

    ''' <summary>
    ''' The recorded document's number when the option says so; the number typed on the certificate
    ''' when it has one not yet assigned; else the formatted number from the options.
    ''' </summary>
    Public Shared Function CreateGenerator(ByVal certificate As ITorrensCertificate) As ITorrensNumberGenerator
        If Repository.Options.IsTorrensNumberFromDocument() Then
            Return New TorrensDocumentNumberGenerator(certificate.RecordedDocumentId)
        ElseIf Not certificate.IsNumberAssigned AndAlso Not String.IsNullOrEmpty(certificate.Number) Then
            Return New TorrensCustomNumberGenerator(certificate)
        Else
            Return New TorrensFormattedNumberGenerator()
        End If
    End Function

End Class
End Namespace
