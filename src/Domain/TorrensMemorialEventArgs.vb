' Passes a memorial, together with a list of document numbers, to event handlers.
Namespace Domain
Public Class TorrensMemorialEventArgs
    Inherits EventArgs

#Region " Attributes "

    Private _usedDocumentNumbers As New List(Of String)
    Private _memorial As ITorrensMemorial

#End Region ' Attributes

#Region " Construction "

    Public Sub New(ByVal memorial As ITorrensMemorial, ByVal usedDocumentNumbers As List(Of String))
        _memorial = memorial
        ' Keeps the caller's list instance and discards the empty list made at field
        ' initialization. Changes made through UsedDocumentNumber are therefore seen by the
        ' caller, and a Nothing argument makes that property return Nothing.
        _usedDocumentNumbers = usedDocumentNumbers
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public ReadOnly Property UsedDocumentNumber() As List(Of String)
        Get
            Return _usedDocumentNumbers

        End Get
    End Property

    Public ReadOnly Property Memorial() As ITorrensMemorial
        Get
            Return _memorial
        End Get
    End Property

#End Region ' Public Properties

End Class
End Namespace
