Namespace Domain
''' <summary>
''' Returns the DocumentNumber from a document entry in the database as the TorrensNumber
''' </summary>
''' <remarks></remarks>
Public Class TorrensDocumentNumberGenerator
    Implements ITorrensNumberGenerator

#Region " Attributes "

    Private _isAssignedByDocumentNumber As Boolean

    Private _documentNumber As String = String.Empty

#End Region ' Attributes

#Region " Construction "

    Public Sub New(ByVal documentId As Integer)
        MyBase.New()

        ' The document number is read once here. Later changes to the document are not seen by
        ' GetNumber.
        _documentNumber = Repository.Documents.GetDocument(documentId).Number

    End Sub

#End Region ' Construction

#Region " Public Functions "

    ''' <summary>
    ''' Returns the Document Number of the document as the Torrens Number.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Document Number</returns>
    ''' <remarks></remarks>
    Public Function GetNumber() As String Implements ITorrensNumberGenerator.GetNumber

        ' The check happens at GetNumber, not at construction, so a document without a number only
        ' fails when the number is requested.
        If Not String.IsNullOrEmpty(_documentNumber) Then
            Return _documentNumber
        Else
            Throw New Exception("An attempt was made to assign a Document Number to a Torrens Certificate without the Option for assigning document numbers set to True.")
        End If

    End Function

#End Region ' Public Functions

End Class
End Namespace
