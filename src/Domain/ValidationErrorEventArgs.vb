' Carries two lists of validation messages, warnings and criticals, to event handlers.
Namespace Domain
Public Class ValidationErrorEventArgs
    Inherits EventArgs

    Private _warnings As New List(Of String)
    Private _criticals As New List(Of String)

    Public ReadOnly Property Warnings() As List(Of String)
        Get
            Return _warnings
        End Get
    End Property

    Public ReadOnly Property Criticals() As List(Of String)
        Get
            Return _criticals
        End Get
    End Property

    Public Sub New(ByVal warnings As List(Of String), ByVal criticals As List(Of String))

        ' Stores the caller's lists themselves and drops the empty ones made at field
        ' initialization. A Nothing argument makes the matching property return Nothing.
        _warnings = warnings
        _criticals = criticals

    End Sub


End Class
End Namespace
