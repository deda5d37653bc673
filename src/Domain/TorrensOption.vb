' Carries one stored option as a key and string value, scoped by ID, department, user and
' workstation, with plain get/set properties over backing fields. ValueType reads the string value
' back as a type the caller chooses. It returns that type's default when the value is Nothing or
' when the conversion throws.
Namespace Domain

Public Class TorrensOption
    Implements IOption

    Private _id As Integer = 0
    Private _departmentId As Integer = 0

    Public Property DepartmentId As Integer Implements IOption.DepartmentId
        Get
            Return _departmentId
        End Get
        Set(value As Integer)
            _departmentId = value
        End Set
    End Property

    Public Property Id As Integer Implements IOption.Id
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property

    Private _key As String = String.Empty
    Public Property Key As String Implements IOption.Key
        Get
            Return _key
        End Get
        Set(value As String)
            _key = value
        End Set
    End Property

    Private _userId As Integer = 0
    Public Property UserId As Integer Implements IOption.UserId
        Get
            Return _userId
        End Get
        Set(value As Integer)
            _userId = value
        End Set
    End Property

    Private _value As String = String.Empty
    Public Property Value As String Implements IOption.Value
        Get
            Return _value
        End Get
        Set(value As String)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' For example, ValueType(Of String) returns the stored text, while a failed conversion to
    ''' Integer yields 0 rather than an exception.
    ''' </summary>
    Public Function ValueType(Of T)() As T Implements IOption.ValueType
        ' Boxing into Object lets the generic CType compile for any T.
        Dim tmp As Object = _value


        If tmp IsNot Nothing Then
            Try
                Return CType(tmp, T)
            Catch ex As Exception
                Return Nothing
            End Try
        End If

        Return Nothing
    End Function

    Private _workstation As String = String.Empty
    Public Property Workstation As String Implements IOption.Workstation
        Get
            Return _workstation
        End Get
        Set(value As String)
            _workstation = value
        End Set
    End Property

    Public Sub New(id As Integer, departmentId As Integer, key As String, userId As Integer, value As String, workstation As String)
        _id = id
        _departmentId = departmentId
        _key = key
        _userId = userId
        _value = value
        _workstation = workstation
    End Sub

    ''' <summary>
    ''' Leaves every field at its initializer: zero IDs and empty strings.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

End Namespace
