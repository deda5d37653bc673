Namespace Domain
''' <summary>
''' A transfer of the land from an earlier certificate to this one.
''' </summary>
Public Class TorrensTransfer
    Implements ITorrensTransfer

#Region " Attributes "
    ''' <summary>
    ''' Stays 0 until a caller sets Id; the constructor never takes it.
    ''' </summary>
    Private _id As Integer = 0
    ''' <summary>
    ''' The certificate this transfer belongs to; stays 0 until CertificateId is set.
    ''' </summary>
    Private _certificateId As Integer = 0
    ''' <summary>
    ''' The earlier certificate the land came from, fixed at construction like the parties, date and
    ''' key issue flag.
    ''' </summary>
    Private _transferredFromId As Integer = 0
    Private _transferredFromParty As String = String.Empty
    Private _transferredToParty As String = String.Empty
    Private _transferredTo As String = String.Empty
    ''' <summary>
    ''' Nullable, so a transfer can be built and kept with no date.
    ''' </summary>
    Private _transferDate As Date?
    Private _isKeyIssue As Boolean
    ''' <summary>
    ''' Starts False and changes only through Cancel, together with the cancelling certificate's id.
    ''' </summary>
    Private _isCancelled As Boolean
    Private _cancelledByCertificateId As Integer = 0
    ''' <summary>
    ''' A separate flag from _isCancelled: it marks the source certificate, not this transfer.
    ''' </summary>
    Private _transferredFromIsCancelled As Boolean
#End Region ' Attributes

#Region " Construction "

    ''' <summary>
    ''' Sets only the source and its descriptive data; Id, CertificateId and both cancel states keep
    ''' their defaults until set later.
    ''' </summary>
    Public Sub New(ByVal transferredFromId As Integer, ByVal transferredFromParty As String, ByVal transferredToParty As String,
                   ByVal transferredTo As String, ByVal transferDate As Date?, ByVal isKeyIssue As Boolean)
        _transferredFromId = transferredFromId
        _transferredFromParty = transferredFromParty
        _transferredToParty = transferredToParty
        _transferredTo = transferredTo
        _transferDate = transferDate
        _isKeyIssue = isKeyIssue
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property Id() As Integer Implements ITorrensTransfer.Id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property CertificateId() As Integer Implements ITorrensTransfer.CertificateId
        Get
            Return _certificateId
        End Get
        Set(ByVal value As Integer)
            _certificateId = value
        End Set
    End Property

    ''' <summary>
    ''' This and the following read-only properties return the constructor's values unchanged for
    ''' the object's lifetime.
    ''' </summary>
    Public ReadOnly Property TransferredFromId() As Integer Implements ITorrensTransfer.TransferredFromId
        Get
            Return _transferredFromId
        End Get
    End Property

    Public ReadOnly Property TransferredFromParty() As String Implements ITorrensTransfer.TransferredFromParty
        Get
            Return _transferredFromParty
        End Get
    End Property

    Public ReadOnly Property TransferredToParty() As String Implements ITorrensTransfer.TransferredToParty
        Get
            Return _transferredToParty
        End Get
    End Property

    Public ReadOnly Property TransferredTo() As String Implements ITorrensTransfer.TransferredTo
        Get
            Return _transferredTo
        End Get
    End Property

    Public ReadOnly Property TransferDate() As Date? Implements ITorrensTransfer.TransferDate
        Get
            Return _transferDate
        End Get
    End Property

    Public ReadOnly Property IsKeyIssue() As Boolean Implements ITorrensTransfer.IsKeyIssue
        Get
            Return _isKeyIssue
        End Get
    End Property

    Public ReadOnly Property IsCancelled() As Boolean Implements ITorrensTransfer.IsCancelled
        Get
            Return _isCancelled
        End Get
    End Property

    ''' <summary>
    ''' The certificate whose save cancelled this transfer, 0 while it is not cancelled.
    ''' </summary>
    Public ReadOnly Property CancelledByCertificateId() As Integer Implements ITorrensTransfer.CancelledByCertificateId
        Get
            Return _cancelledByCertificateId
        End Get
    End Property

    ''' <summary>
    ''' Set when the certificate transferred from is to be cancelled by the next save.
    ''' </summary>
    Public Property TransferredFromIsCancelled() As Boolean Implements ITorrensTransfer.TransferredFromIsCancelled
        Get
            Return _transferredFromIsCancelled
        End Get
        Set(ByVal value As Boolean)
            ' Setting this does not cancel this transfer and does not change
            ' CancelledByCertificateId.
            _transferredFromIsCancelled = value
        End Set
    End Property

#End Region ' Public Properties

    ''' <summary>
    ''' Sets both cancel fields in one step so IsCancelled and CancelledByCertificateId agree; a
    ''' second call keeps IsCancelled True and replaces the id, and no member of this class sets
    ''' IsCancelled back to False.
    ''' </summary>
    Public Sub Cancel(ByVal certificateId As Integer) Implements ITorrensTransfer.Cancel
        _isCancelled = True
        _cancelledByCertificateId = certificateId
    End Sub

End Class
End Namespace
