Imports AutoTorrensModule.Domain

''' <summary>
''' Holds the signed-in user and writes the certificate change log through Repository.Events.
''' </summary>
Public Class EventManager

    ''' <summary>
    ''' Raised by TorrensApplicationException.Handle so the host can show the error.
    ''' </summary>
    Public Shared Event ApplicationError As EventHandler(Of TorrensApplicationErrorEventArgs)

    ''' <summary>
    ''' The user the host signed in; log entries carry this user's id.
    ''' </summary>
    Public Shared Property CurrentUser As IUser

    Public Shared Sub LogChange(ByVal certificate As ITorrensCertificate, ByVal title As String, ByVal details As String)
        Log(title, details, certificate.Id, TypeDefinition.EventLogType.Information)
    End Sub

    Public Shared Sub LogChange(ByVal certificate As ITorrensCertificate, ByVal change As TypeDefinition.TorrensChangeType)
        LogChange(certificate, change.ToString(), "Torrens certificate " & certificate.Number & " was " & change.ToString().ToLower() & ".")
    End Sub

    ''' <summary>
    ''' Writes an entry of the signed-in user to the event log.
    ''' </summary>
    Friend Shared Sub Log(ByVal title As String, ByVal details As String, ByVal itemId As Integer, ByVal type As TypeDefinition.EventLogType)
        Repository.Events.AddEntry(New TorrensLogEntry(title, details, itemId, CurrentUser, type))
    End Sub

    Friend Shared Sub RaiseApplicationError(ByVal e As TorrensApplicationErrorEventArgs)
        RaiseEvent ApplicationError(Nothing, e)
    End Sub

End Class
