Namespace Domain
''' <summary>
''' A setting held as a Key and a text Value. ValueType(Of T) returns that setting typed as T.
''' </summary>
Public Interface IOption
    Property DepartmentId As Integer
    Property Id As Integer
    Property Key As String
    Property UserId As Integer
    Property Value As String
    Function ValueType(Of T)() As T
    Property Workstation As String
End Interface
End Namespace
