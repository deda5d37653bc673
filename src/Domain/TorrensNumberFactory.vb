Namespace Domain
''' <summary>
''' Picks how a certificate being processed gets its number.
''' </summary>
Public Class TorrensNumberFactory

    ''' <summary>
    ''' The number typed on the certificate when it has one not yet assigned; else the recorded
    ''' document's number when the option says so and a document is recorded; else the formatted
    ''' number from the options.
    ''' </summary>
    Public Shared Function CreateGenerator(ByVal certificate As ITorrensCertificate) As ITorrensNumberGenerator
        If Not certificate.IsNumberAssigned AndAlso Not String.IsNullOrEmpty(certificate.Number) Then
            Return New TorrensCustomNumberGenerator(certificate)
        ElseIf Repository.Options.IsTorrensNumberFromDocument() AndAlso certificate.RecordedDocumentId <> 0 Then
            Return New TorrensDocumentNumberGenerator(certificate.RecordedDocumentId)
        Else
            Return New TorrensFormattedNumberGenerator()
        End If
    End Function

End Class
End Namespace
