' Holds a zip code with its city, state and county as strings that can be read but only set
' through a constructor.
Namespace Domain
Public Class ZipCode


#Region " Attributes "

    Private _zip As String = String.Empty
    Private _city As String = String.Empty
    Private _state As String = String.Empty
    Private _county As String = String.Empty

#End Region ' Attributes

#Region " Public Properties "

    Public ReadOnly Property Zip() As String
        Get
            Return _zip
        End Get
    End Property

    Public ReadOnly Property City() As String
        Get
            Return _city
        End Get
    End Property

    Public ReadOnly Property State() As String
        Get
            Return _state
        End Get
    End Property

    Public ReadOnly Property County() As String
        Get
            Return _county
        End Get
    End Property

#End Region ' Public Properties

#Region " Construction "

    ''' <summary>
    ''' Stores the arguments as given, so Nothing overrides the String.Empty defaults.
    ''' </summary>
    Public Sub New(ByVal zip As String, ByVal city As String, ByVal state As String, ByVal county As String)
        _zip = zip
        _city = city
        _state = state
        _county = county
    End Sub

    ''' <summary>
    ''' Friend, so only this assembly can build an empty instance, whose four values stay
    ''' String.Empty.
    ''' </summary>
    Friend Sub New()
    End Sub

#End Region ' Construction

End Class
End Namespace
