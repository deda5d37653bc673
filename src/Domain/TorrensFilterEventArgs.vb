' Gives event handlers a Filter through the public Parameters field. The Filter is either supplied
' directly or built from a filter type and description text.
Imports AutoTorrensModule.Domain.TypeDefinition
Namespace Domain
Public Class TorrensFilterEventArgs
    Inherits EventArgs


#Region " Attributes "

    Public Parameters As Filter

#End Region ' Attributes

#Region " Construction "

    Public Sub New(ByVal parameters As Filter)
        Me.Parameters = parameters
    End Sub

    Public Sub New(ByVal filterType As TorrensFilterType, ByVal filterDescText As String)
        Me.Parameters = New Filter(filterType, filterDescText)
    End Sub

#End Region ' Construction

End Class
End Namespace
