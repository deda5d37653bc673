Namespace DataAccess
''' <summary>
''' A named, typed value bound to a query instead of being joined into its text.
''' </summary>
Public Class Parameter

    Private _name As String
    Private _type As DbType
    Private _value As Object

    Public Sub New(ByVal name As String, ByVal type As DbType, ByVal value As Object)
        _name = name
        _type = type
        _value = value
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Type() As DbType
        Get
            Return _type
        End Get
    End Property

    ''' <summary>
    ''' Nothing is sent as DBNull.
    ''' </summary>
    Public ReadOnly Property Value() As Object
        Get
            Return If(_value, DBNull.Value)
        End Get
    End Property

End Class
End Namespace
