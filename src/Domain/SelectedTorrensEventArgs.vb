' Hands a selected certificate's id and number to event handlers, and can load the full
' certificate from the repository using that id.
Namespace Domain
Public Class SelectedTorrensEventArgs
    Inherits EventArgs

#Region " Attributes "

    Private _torrensId As Integer
    Private _torrensNumber As String

#End Region ' Attributes

#Region " Construction "

    Public Sub New(ByVal torrensId As Integer, ByVal torrensNumber As String)
        _torrensId = torrensId
        _torrensNumber = torrensNumber
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public ReadOnly Property TorrensNumber() As String
        Get
            Return _torrensNumber
        End Get
    End Property

    Public ReadOnly Property TorrensId() As Integer
        Get
            Return _torrensId
        End Get
    End Property


    ''' <summary>
    ''' Every read calls Repository.Torrens.GetSingle with the stored id. Nothing is kept in this
    ''' object, so each access makes a fresh call.
    ''' </summary>
    Public ReadOnly Property TorrensCertificate() As ITorrensCertificate

        Get
            Return Repository.Torrens.GetSingle(_torrensId)
        End Get
    End Property

#End Region ' Public Properties

End Class
End Namespace
