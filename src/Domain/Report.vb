' Holds a report's id and name behind IValidator. Value returns the id, and Name and IsActive wrap
' their fields.
Namespace Domain
Public Class Report
    Implements IValidator

#Region " Attributes "

    Private _name As String = String.Empty
    ''' <summary>
    ''' Set only by the two-argument constructor. After the parameterless constructor, Value returns
    ''' 0.
    ''' </summary>
    Private _reportId As Integer = 0
    ''' <summary>
    ''' Neither constructor assigns this field, so IsActive starts False on every new Report until
    ''' the property is set.
    ''' </summary>
    Private _isActive As Boolean

#End Region ' Attributes

#Region " Construction "

    ''' <summary>
    ''' Takes no active flag. Name and the id are the only values fixed here, and a Nothing name
    ''' replaces the String.Empty default.
    ''' </summary>
    Public Sub New(ByVal reportId As Integer, ByVal name As String)

        _name = name
        _reportId = reportId

    End Sub

    Public Sub New()
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property Name() As String Implements IValidator.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _reportId
        End Get
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Throw New NotImplementedException("ShouldDelete is not implemented for Report Validation")
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("ShouldDelete is not implemented for Report Validation")
        End Set
    End Property

#End Region ' Public Properties


End Class
End Namespace
