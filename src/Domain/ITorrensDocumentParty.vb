Namespace Domain
''' <summary>
''' A party to a recorded document. The document provider declares lookups of them; no member is
''' used yet.
''' </summary>
Public Interface ITorrensDocumentParty
End Interface
End Namespace
