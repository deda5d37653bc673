Namespace Domain
''' <summary>
''' A document memorialised on a certificate. Every instance gets its own TemporaryId, so an unsaved
''' memorial can be found again in a list; Id stays 0 until the memorial is stored.
''' </summary>
Public Class TorrensMemorial
    Implements ITorrensMemorial

#Region " Attributes "
    ''' <summary>
    ''' TorrensCertificate.AddMemorial compares Ids only when they are above 0, so this default
    ''' keeps new memorials from matching one another by Id.
    ''' </summary>
    Private _id As Integer = 0
    ''' <summary>
    ''' A new Guid is generated per instance at construction and never changed afterwards. Two
    ''' memorials with identical data still differ, and one can be found again before it has a
    ''' stored Id.
    ''' </summary>
    Private _temporaryId As Guid = Guid.NewGuid()
    Private _documentId As Integer = 0
    Private _documentNumber As String = String.Empty
    Private _instrumentType As String = String.Empty
    ''' <summary>
    ''' These are nullable so an absent date or amount stays distinct from a real value. The
    ''' matching text properties turn absence into an empty string.
    ''' </summary>
    Private _documentDate As Date?
    Private _recordDate As Date?
    Private _consideration As Decimal?
    Private _notes As String = String.Empty
    Private _signature As String = String.Empty
    Private _runningFavor As String = String.Empty
    Private _sortOrder As Integer = 0
#End Region ' Attributes

#Region " Public Properties "

    Public Property Id() As Integer Implements ITorrensMemorial.Id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public ReadOnly Property TemporaryId() As Guid Implements ITorrensMemorial.TemporaryId
        Get
            Return _temporaryId
        End Get
    End Property

    Public Property DocumentId() As Integer Implements ITorrensMemorial.DocumentId
        Get
            Return _documentId
        End Get
        Set(ByVal value As Integer)
            _documentId = value
        End Set
    End Property

    Public Property DocumentNumber() As String Implements ITorrensMemorial.DocumentNumber
        Get
            Return _documentNumber
        End Get
        Set(ByVal value As String)
            _documentNumber = value
        End Set
    End Property

    Public Property InstrumentType() As String Implements ITorrensMemorial.InstrumentType
        Get
            Return _instrumentType
        End Get
        Set(ByVal value As String)
            _instrumentType = value
        End Set
    End Property

    ''' <summary>
    ''' DocumentDate, RecordDate and Consideration are not part of ITorrensMemorial. Code that uses
    ''' the interface reads them only as the formatted text properties.
    ''' </summary>
    Public Property DocumentDate() As Date?
        Get
            Return _documentDate
        End Get
        Set(ByVal value As Date?)
            _documentDate = value
        End Set
    End Property

    Public Property RecordDate() As Date?
        Get
            Return _recordDate
        End Get
        Set(ByVal value As Date?)
            _recordDate = value
        End Set
    End Property

    Public Property Consideration() As Decimal?
        Get
            Return _consideration
        End Get
        Set(ByVal value As Decimal?)
            _consideration = value
        End Set
    End Property

    ''' <summary>
    ''' The document date as a short date, or empty when there is none.
    ''' </summary>
    Public ReadOnly Property DocumentDateText() As String Implements ITorrensMemorial.DocumentDateText
        Get
            ' ToShortDateString follows the current culture, so the order of day, month and year
            ' and the separators change with the locale of the running thread.
            Return If(_documentDate.HasValue, _documentDate.Value.ToShortDateString(), String.Empty)
        End Get
    End Property

    Public ReadOnly Property RecordDateText() As String Implements ITorrensMemorial.RecordDateText
        Get
            ' Formatted the same way as DocumentDateText: a culture short date, or an empty string
            ' when no record date is set.
            Return If(_recordDate.HasValue, _recordDate.Value.ToShortDateString(), String.Empty)
        End Get
    End Property

    Public ReadOnly Property ConsiderationText() As String Implements ITorrensMemorial.ConsiderationText
        Get
            ' The "C" format uses the current culture's currency symbol, grouping and decimals.
            ' For example, 1500 shows as $1,500.00 under en-US, and a zero amount still produces
            ' text rather than an empty string.
            Return If(_consideration.HasValue, _consideration.Value.ToString("C"), String.Empty)
        End Get
    End Property

    Public Property Notes() As String Implements ITorrensMemorial.Notes
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            _notes = value
        End Set
    End Property

    Public Property Signature() As String Implements ITorrensMemorial.Signature
        Get
            Return _signature
        End Get
        Set(ByVal value As String)
            _signature = value
        End Set
    End Property

    Public Property RunningFavor() As String Implements ITorrensMemorial.RunningFavor
        Get
            Return _runningFavor
        End Get
        Set(ByVal value As String)
            _runningFavor = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 for every memorial and is never changed by this class; ordering by it is left to
    ''' whoever sets and reads it.
    ''' </summary>
    Public Property SortOrder() As Integer Implements ITorrensMemorial.SortOrder
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Integer)
            _sortOrder = value
        End Set
    End Property

#End Region ' Public Properties

End Class
End Namespace
