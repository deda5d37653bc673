Namespace DataAccess
''' <summary>
''' One lookup table query: the type it serves, its SQL and the values bound to it.
''' </summary>
Public Interface IValidation
    ReadOnly Property Type As Domain.TypeDefinition.ValidationType
    ReadOnly Property Sql As String
    ReadOnly Property Parameters As Parameter()
End Interface
End Namespace
