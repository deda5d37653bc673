Namespace Domain
''' <summary>
''' The legal description of the land a certificate covers.
''' </summary>
Public Class TorrensLegal

    Private _description As String = String.Empty

    Public Sub New(ByVal description As String)
        _description = description
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

End Class
End Namespace
