Namespace Domain
''' <summary>
''' Holds one value per parameter type, read and written through the default indexer.
''' </summary>
Public Interface IFilter
    Default Property Parameter(type As TypeDefinition.ParameterType) As Object
End Interface
End Namespace
