' Declares the lookups a concrete provider supplies for torrens documents: finding a document by
' id or number, mapping numbers to ids, listing matching document numbers, and reading a
' document's parties, all of them or only one PartyType. Every member is abstract, so all
' behaviour comes from a derived provider.
Imports AutoTorrensModule.Domain

Namespace DataAccess
    Public MustInherit Class ATorrensDocumentProvider
        Inherits ADataHelper

        Public MustOverride Function GetDocument(id As Integer) As ITorrensDocument

        Public MustOverride Function GetDocument(number As String) As ITorrensDocument

        Public MustOverride Function GetDocumentIdFromNumber( number As String ) As Integer

        Public MustOverride Function GetDocumentsLookup(number As String, Optional departmentId As Integer = -1) As IEnumerable(Of String)

        Public MustOverride Function PartyToDocument(documentId As Integer) As ITorrensDocumentParty

        Public MustOverride Function PartiesToDocument(documentId As Integer) As IEnumerable(Of ITorrensDocumentParty)

        Public MustOverride Function PartiesToDocument(documentId As Integer, type As PartyType) As IEnumerable(Of ITorrensDocumentParty)

        Public MustOverride Function GetRunningFavorDefault(docId As Integer) As String

    End Class
End Namespace
