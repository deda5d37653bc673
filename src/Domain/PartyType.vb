Namespace Domain
''' <summary>
''' The side a party takes on a recorded document.
''' </summary>
Public Enum PartyType
    Grantor = 1
    Grantee = 2
End Enum
End Namespace
