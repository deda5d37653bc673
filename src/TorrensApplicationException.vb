Imports AutoTorrensModule.Domain

''' <summary>
''' An error of the module with a message fit for the user.
''' </summary>
Public Class TorrensApplicationException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public ReadOnly Property FriendlyMessage() As String
        Get
            Return Message
        End Get
    End Property

    ''' <summary>
    ''' Writes the error to the event log and raises EventManager.ApplicationError.
    ''' </summary>
    Public Shared Sub Handle(ByVal ex As Exception, ByVal displayMessage As Boolean)
        Dim torrensException = TryCast(ex, TorrensApplicationException)
        If torrensException Is Nothing Then torrensException = New TorrensApplicationException(ex.Message)
        EventManager.Log(ex.GetType().Name, ex.ToString(), 0, TypeDefinition.EventLogType.Error)
        EventManager.RaiseApplicationError(New TorrensApplicationErrorEventArgs(torrensException, displayMessage))
    End Sub

End Class
