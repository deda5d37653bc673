Namespace Domain
''' <summary>
''' A recorded document as the document provider reads it. A blank document has Id 0 and an empty
''' number.
''' </summary>
Public Class TorrensDocument
    Implements ITorrensDocument

#Region " Attributes "
    ''' <summary>
    ''' The defaults describe a blank document: Id 0, empty strings, and no record date, document
    ''' date or consideration.
    ''' </summary>
    Private _id As Integer = 0
    Private _number As String = String.Empty
    Private _recordDate As Date?
    Private _documentDate As Date?
    Private _instrumentType As String = String.Empty
    Private _book As String = String.Empty
    Private _page As String = String.Empty
    Private _consideration As Decimal?
    Private _volCert As String = String.Empty
#End Region ' Attributes

#Region " Construction "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each argument is stored as given with no checks. A Nothing string is kept, so a string
    ''' property can return Nothing despite the empty-string defaults.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal number As String, ByVal recordDate As Date?, ByVal documentDate As Date?,
                   ByVal instrumentType As String, ByVal book As String, ByVal page As String,
                   ByVal consideration As Decimal?, ByVal volCert As String)
        _id = id
        _number = number
        _recordDate = recordDate
        _documentDate = documentDate
        _instrumentType = instrumentType
        _book = book
        _page = page
        _consideration = consideration
        _volCert = volCert
    End Sub

#End Region ' Construction

#Region " Public Properties "

    ''' <summary>
    ''' The only settable property, so a document can receive its Id after construction while every
    ''' other value stays as built.
    ''' </summary>
    Public Property Id() As Integer Implements ITorrensDocument.Id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public ReadOnly Property Number() As String Implements ITorrensDocument.Number
        Get
            Return _number
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the date is unknown, so callers must check HasValue before reading
    ''' Value.
    ''' </summary>
    Public ReadOnly Property RecordDate() As Date? Implements ITorrensDocument.RecordDate
        Get
            Return _recordDate
        End Get
    End Property

    Public ReadOnly Property DocumentDate() As Date? Implements ITorrensDocument.DocumentDate
        Get
            Return _documentDate
        End Get
    End Property

    Public ReadOnly Property InstrumentType() As String Implements ITorrensDocument.InstrumentType
        Get
            Return _instrumentType
        End Get
    End Property

    ''' <summary>
    ''' Book, Page and VolCert are not part of ITorrensDocument, so they can be reached only through
    ''' this class.
    ''' </summary>
    Public ReadOnly Property Book() As String
        Get
            Return _book
        End Get
    End Property

    Public ReadOnly Property Page() As String
        Get
            Return _page
        End Get
    End Property

    ''' <summary>
    ''' Nothing means no consideration was given, which is distinct from an amount of 0.
    ''' </summary>
    Public ReadOnly Property Consideration() As Decimal? Implements ITorrensDocument.Consideration
        Get
            Return _consideration
        End Get
    End Property

    Public ReadOnly Property VolCert() As String
        Get
            Return _volCert
        End Get
    End Property

#End Region ' Public Properties

End Class
End Namespace
