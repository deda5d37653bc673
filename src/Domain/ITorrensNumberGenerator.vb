Namespace Domain
''' <summary>
''' Supplies a number string each time GetNumber is called.
''' </summary>
Public Interface ITorrensNumberGenerator
    Function GetNumber() As String
End Interface
End Namespace
