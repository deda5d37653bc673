Namespace Domain
''' <summary>
''' Returns a custom entered value for the Torrens Number instead of a formatted or document generated one
''' </summary>
''' <remarks></remarks>
Public Class TorrensCustomNumberGenerator
    Implements ITorrensNumberGenerator

    Private _torrensCertificate As ITorrensCertificate

    ''' <summary>
    ''' Keeps the certificate itself, so GetNumber sees any number typed in after this generator was
    ''' built.
    ''' </summary>
    Public Sub New(ByVal torrensCertificate As ITorrensCertificate)
        _torrensCertificate = torrensCertificate
    End Sub

#Region " Public Functions "

    ''' <summary>
    ''' Returns the number entered on the Torrens Certificate.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Entered Torrens Number</returns>
    ''' <remarks>Uses a custom Value for the Torrens Number</remarks>
    Public Function GetNumber() As String Implements ITorrensNumberGenerator.GetNumber

        ' Nothing and an empty string are both rejected. The exception is a NullReferenceException
        ' even when the value is empty.
        If Not String.IsNullOrEmpty(_torrensCertificate.Number) Then
            Return _torrensCertificate.Number
        Else
            Throw New NullReferenceException("Torrens Number does not have a value.")
        End If

    End Function

#End Region ' Public Functions

End Class
End Namespace
