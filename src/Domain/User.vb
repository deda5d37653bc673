' Represents a user for both IValidator and IUser. Id (IUser.UserID) and Value share one id field,
' and FullName and Name share one display-name field, so the interface views stay consistent.
' Title is extra data kept only on this type.
Namespace Domain
<Serializable()> _
Public Class User
    Implements IValidator, IUser

    Private _userID As Integer
    Private _fullName As String
    Private _isActive As Boolean
    Private _title As String

#Region " Constructor "

    Public Sub New(ByVal userID As Integer, ByVal fullName As String, ByVal isActive As Boolean, ByVal title As String)

        _userID = userID
        _fullName = fullName
        _isActive = isActive
        _title = title

    End Sub

    ''' <summary>
    ''' Leaves the id at 0 and IsActive False. FullName and Title are Nothing, since those fields
    ''' have no initializer.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

    ''' <summary>
    ''' Uses the same field as Value. This setter is the only way to change the id after
    ''' construction, because Value is read-only.
    ''' </summary>
    Public Property Id() As Integer Implements IUser.UserID
        Get
            Return _userID
        End Get
        Set(ByVal value As Integer)
            _userID = value
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return _fullName
        End Get
        Set(ByVal value As String)
            _fullName = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same _fullName field as FullName, so setting either one changes both.
    ''' </summary>
    Public Property Name() As String Implements IValidator.Name
        Get
            Return _fullName
        End Get
        Set(ByVal value As String)
            _fullName = value
        End Set
    End Property

    ''' <summary>
    ''' Has no Implements clause, so callers holding only an interface reference cannot reach it.
    ''' </summary>
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _userID
        End Get
    End Property

    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Throw New NotImplementedException("ShouldDelete is not implemented for User Validation")
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("ShouldDelete is not implemented for User Validation")
        End Set
    End Property

End Class
End Namespace
