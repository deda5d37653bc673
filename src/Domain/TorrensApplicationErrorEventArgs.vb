' Packages an error for event handlers: the friendly text taken from a
' TorrensApplicationException, plus a flag saying whether it should be shown.
Namespace Domain
''' <summary>
''' EventArgs for Torrens Application Events.
''' </summary>
''' <remarks></remarks>
Public Class TorrensApplicationErrorEventArgs
    Inherits EventArgs

#Region " Private Variables "

    Private _errorMessage As String = String.Empty

    Private _shouldDisplay As Boolean


#End Region ' Private Variables

#Region " Public Properties "

    Public ReadOnly Property Message() As String
        Get
            Return _errorMessage
        End Get
    End Property

    ''' <summary>
    ''' Unlike Message, this flag stays writable after construction, so a handler may change the
    ''' display decision.
    ''' </summary>
    Public Property ShouldDisplayMessage() As Boolean
        Get
            Return _shouldDisplay
        End Get
        Set(ByVal value As Boolean)
            _shouldDisplay = value
        End Set
    End Property

#End Region ' Public Properties

#Region " Construction "

    ''' <summary>
    ''' Copies only FriendlyMessage and does not keep the exception itself. A Nothing exception
    ''' throws NullReferenceException at the member access.
    ''' </summary>
    Public Sub New(ByVal exception As TorrensApplicationException, ByVal displayMessage As Boolean)

        _errorMessage = exception.FriendlyMessage
        _shouldDisplay = displayMessage

    End Sub

#End Region ' Construction

End Class
End Namespace
