Namespace Domain
''' <summary>
''' Suspended is 0, so an unset status reads as Suspended.
''' </summary>
Public Enum TorrensStatusType
    Suspended = 0
    Active = 1
    Cancelled = 2
End Enum
End Namespace
