Imports AutoTorrensModule.Domain

''' <summary>
''' A panel that edits one lookup value.
''' </summary>
Public Interface ISingleLookupControl
    Event InvalidEntryError As EventHandler(Of ValidationErrorEventArgs)
    Event SuccessfulEntry As EventHandler
    ReadOnly Property Validator As IValidator
    Sub LoadValidator(id As Integer, type As TypeDefinition.ValidationType)
    Sub SaveValidator()
End Interface
