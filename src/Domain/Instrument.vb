' Holds one instrument record behind IValidator. Value returns the id fixed at construction, and
' Name and IsActive read and write their backing fields directly.
Namespace Domain
Public Class Instrument
    Implements IValidator

#Region " Attributes "

    ''' <summary>
    ''' Only the three-argument constructor assigns this field. With the parameterless constructor,
    ''' Value stays 0 for the life of the instance.
    ''' </summary>
    Private _instrumentID As Integer
    Private _name As String = String.Empty
    Private _isActive As Boolean

#End Region ' Attributes

#Region " Construction "

    ''' <summary>
    ''' Copies each argument unchanged. Passing Nothing for the name overwrites the String.Empty
    ''' initializer, so Name returns Nothing.
    ''' </summary>
    Public Sub New(ByVal instrumentID As Integer, ByVal name As String, ByVal isActive As Boolean)

        _instrumentID = instrumentID
        _name = name
        _isActive = isActive

    End Sub

    ''' <summary>
    ''' Produces an instance with id 0, an empty name and IsActive False.
    ''' </summary>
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
            Return _instrumentID
        End Get
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Throw New NotImplementedException("ShouldDelete is not implemented for Instrument Validation")
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("ShouldDelete is not implemented for Instrument Validation")
        End Set
    End Property

#End Region ' Public Properties

End Class
End Namespace
