' Passes a validator id and its validation type to handlers through public fields. Type is
' bracketed because it is a reserved word.
Imports AutoTorrensModule.Domain.TypeDefinition

Namespace Domain
Public Class ValidatorEventArgs
    Inherits EventArgs

    Public ValidatorId As Integer
    Public [Type] As ValidationType

    Public Sub New(ByVal validatorId As Integer, ByVal [type] As ValidationType)
        Me.ValidatorId = validatorId
        Me.[Type] = [type]
    End Sub

End Class

End Namespace
