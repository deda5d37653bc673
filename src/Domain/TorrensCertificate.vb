Namespace Domain
''' <summary>
''' A Torrens certificate with its memorials and transfers. A certificate built with a number counts
''' as numbered; a number typed in later is only assigned by AssignNumber.
''' </summary>
Public Class TorrensCertificate
    Implements ITorrensCertificate

#Region " Attributes "
    ''' <summary>
    ''' The defaults describe a certificate built with the parameterless constructor: Id 0, an empty
    ''' and unassigned number, type ids 0, and no recorded document.
    ''' </summary>
    Private _id As Integer = 0
    Private _number As String = String.Empty
    Private _isNumberAssigned As Boolean = False
    ''' <summary>
    ''' Only certificates from the parameterless constructor start Suspended; the full constructor
    ''' overwrites this with its status argument.
    ''' </summary>
    Private _status As TorrensStatusType = TorrensStatusType.Suspended
    ''' <summary>
    ''' Today is read when the instance is built, so the default date is the day of construction
    ''' with no time part.
    ''' </summary>
    Private _certificateDate As Date = Today
    Private _certificateTypeId As Integer = 0
    Private _considerationTypeId As Integer = 0
    Private _recordedDocumentId As Integer = 0
    ''' <summary>
    ''' Both lists are created with the object and never reassigned, so anyone holding the list
    ''' returned by Memorials or Transfers always sees the current contents.
    ''' </summary>
    Private _memorials As New List(Of ITorrensMemorial)
    Private _transfers As New List(Of ITorrensTransfer)
    ''' <summary>
    ''' Each certificate starts with its own TorrensOwner. The Owner setter can replace it with any
    ''' value, Nothing included.
    ''' </summary>
    Private _owner As ITorrensOwner = New TorrensOwner
#End Region ' Attributes

#Region " Construction "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills every field from the arguments. Nine read-only values, from InstrumentType through
    ''' Associated, can only be set here; after the parameterless constructor they keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal certificateTypeId As Integer, ByVal number As String, ByVal certificateDate As Date,
                   ByVal considerationTypeId As Integer, ByVal instrumentType As String, ByVal consideration As Decimal,
                   ByVal legal As TorrensLegal, ByVal status As TorrensStatusType, ByVal linkedCertificates As String,
                   ByVal units As String, ByVal notesType As String, ByVal notesText As String,
                   ByVal referenceNumber As String, ByVal associated As Boolean)
        _id = id
        _certificateTypeId = certificateTypeId
        _number = number
        ' A number counts as assigned exactly when it is non-empty. For example, Nothing or ""
        ' gives False, while " " gives True because IsNullOrEmpty does not trim.
        _isNumberAssigned = Not String.IsNullOrEmpty(number)
        _certificateDate = certificateDate
        _considerationTypeId = considerationTypeId
        ' Read-only auto-properties can only be assigned inside a constructor, which is why these
        ' values are set through Me rather than through declared fields.
        Me.InstrumentType = instrumentType
        Me.Consideration = consideration
        Me.Legal = legal
        _status = status
        Me.LinkedCertificates = linkedCertificates
        Me.Units = units
        Me.NotesType = notesType
        Me.NotesText = notesText
        Me.ReferenceNumber = referenceNumber
        Me.Associated = associated
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property Id() As Integer Implements ITorrensCertificate.Id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' A number typed in is kept here but is not assigned until AssignNumber.
    ''' </summary>
    Public Property Number() As String Implements ITorrensCertificate.Number
        Get
            Return _number
        End Get
        Set(ByVal value As String)
            _number = value
        End Set
    End Property

    ''' <summary>
    ''' True after AssignNumber, or when the full constructor received a non-empty number. False
    ''' after RemoveNumber and for a certificate from the parameterless constructor.
    ''' </summary>
    Public ReadOnly Property IsNumberAssigned() As Boolean Implements ITorrensCertificate.IsNumberAssigned
        Get
            Return _isNumberAssigned
        End Get
    End Property

    Public Property Status() As TorrensStatusType Implements ITorrensCertificate.Status
        Get
            Return _status
        End Get
        Set(ByVal value As TorrensStatusType)
            _status = value
        End Set
    End Property

    Public Property CertificateDate() As Date Implements ITorrensCertificate.CertificateDate
        Get
            Return _certificateDate
        End Get
        Set(ByVal value As Date)
            _certificateDate = value
        End Set
    End Property

    Public Property CertificateTypeId() As Integer Implements ITorrensCertificate.CertificateTypeId
        Get
            Return _certificateTypeId
        End Get
        Set(ByVal value As Integer)
            _certificateTypeId = value
        End Set
    End Property

    Public Property ConsiderationTypeId() As Integer Implements ITorrensCertificate.ConsiderationTypeId
        Get
            Return _considerationTypeId
        End Get
        Set(ByVal value As Integer)
            _considerationTypeId = value
        End Set
    End Property

    ''' <summary>
    ''' The document the certificate was recorded as, 0 when none.
    ''' </summary>
    Public Property RecordedDocumentId() As Integer Implements ITorrensCertificate.RecordedDocumentId
        Get
            Return _recordedDocumentId
        End Get
        Set(ByVal value As Integer)
            _recordedDocumentId = value
        End Set
    End Property

    ''' <summary>
    ''' Owner is not part of ITorrensCertificate, so code that holds only the interface cannot reach
    ''' it.
    ''' </summary>
    Public Property Owner() As ITorrensOwner
        Get
            Return _owner
        End Get
        Set(ByVal value As ITorrensOwner)
            _owner = value
        End Set
    End Property

    ''' <summary>
    ''' After the parameterless constructor these stay at their defaults: Nothing for the strings
    ''' and Legal, 0 for Consideration, and False for Associated.
    ''' </summary>
    Public ReadOnly Property InstrumentType As String
    Public ReadOnly Property Consideration As Decimal
    Public ReadOnly Property Legal As TorrensLegal
    Public ReadOnly Property LinkedCertificates As String
    Public ReadOnly Property Units As String
    Public ReadOnly Property NotesType As String
    Public ReadOnly Property NotesText As String
    Public ReadOnly Property ReferenceNumber As String
    Public ReadOnly Property Associated As Boolean

    ''' <summary>
    ''' The list itself, so the memorials control and the save work on the same memorials.
    ''' </summary>
    Public ReadOnly Property Memorials() As List(Of ITorrensMemorial) Implements ITorrensCertificate.Memorials
        Get
            Return _memorials
        End Get
    End Property

    ''' <summary>
    ''' Like Memorials, this hands out the live list. Items added to that list directly bypass the
    ''' duplicate check in AddTransfer.
    ''' </summary>
    Public ReadOnly Property Transfers() As List(Of ITorrensTransfer) Implements ITorrensCertificate.Transfers
        Get
            Return _transfers
        End Get
    End Property

#End Region ' Public Properties

#Region " Public Methods "

    ''' <summary>
    ''' Marks the number as assigned even when the argument is Nothing or empty, unlike the
    ''' constructor, which checks for emptiness.
    ''' </summary>
    Public Sub AssignNumber(ByVal number As String) Implements ITorrensCertificate.AssignNumber
        _number = number
        _isNumberAssigned = True
    End Sub

    ''' <summary>
    ''' Returns the number to the state of a new certificate: empty and not assigned.
    ''' </summary>
    Public Sub RemoveNumber() Implements ITorrensCertificate.RemoveNumber
        _number = String.Empty
        _isNumberAssigned = False
    End Sub

    ''' <summary>
    ''' A memorial already held (the same one, or one with the same stored Id) is not added again.
    ''' </summary>
    Public Sub AddMemorial(ByVal memorial As ITorrensMemorial) Implements ITorrensCertificate.AddMemorial
        ' A match is found by reference, or by Id when the incoming memorial's Id is above 0, so
        ' memorials with Id 0 are matched only by reference. For example, two distinct new
        ' memorials with Id 0 are both added, while a second object loaded with Id 12 is skipped
        ' if one with Id 12 is already held.
        If Not _memorials.Exists(Function(m) m Is memorial OrElse (memorial.Id > 0 AndAlso m.Id = memorial.Id)) Then
            _memorials.Add(memorial)
        End If
    End Sub

    Public Sub AddTransfer(ByVal transfer As ITorrensTransfer) Implements ITorrensCertificate.AddTransfer
        ' Uses the same rule as AddMemorial: the same object, or a held transfer with the same
        ' positive Id, blocks the add.
        If Not _transfers.Exists(Function(t) t Is transfer OrElse (transfer.Id > 0 AndAlso t.Id = transfer.Id)) Then
            _transfers.Add(transfer)
        End If
    End Sub

#End Region ' Public Methods

End Class
End Namespace
