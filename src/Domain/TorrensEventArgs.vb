' Wraps a single value of any type for event handlers. ValueType here is the generic type
' parameter, not System.ValueType, and it carries no constraint.
Namespace Domain
Public Class TorrensEventArgs(Of ValueType)
    Inherits EventArgs

#Region " Attributes "

    Private _objectValue As ValueType = Nothing

#End Region ' Attributes

#Region " Construction "

    Public Sub New(ByVal value As ValueType)
        _objectValue = value
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public ReadOnly Property Value() As ValueType
        Get
            Return _objectValue
        End Get
    End Property

#End Region ' Public Properties

End Class
End Namespace
