' Maps a Torrens transfer row to an Entity Framework entity that belongs to one TorrensCertificate
' through the TorrensCertificateTorrensTransfer association. Its scalar columns describe the
' transfer's source (certificate number, book, page, ID and date) using the same change-notifying
' setters as the certificate entity. The owning certificate supplies the destination side. Two
' read-only extended properties derive values on each read: one passes the source certificate
' number to TorrensTransferProvider, and the other reads the owning certificate's number through
' the navigation property.
Imports System.Runtime.Serialization
Imports System.Data.Objects.DataClasses
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace Model.Data
<Serializable()> _
<EdmEntityTypeAttribute(NamespaceName:="Data", Name:="TorrensTransfer")> _
<DataContractAttribute(IsReference:=True)> _
Public Class TorrensTransfer
    Inherits Global.System.Data.Objects.DataClasses.EntityObject
    #Region "Factory Method"
    
    ''' <summary>
    ''' Create a new TorrensTransfer object.
    ''' </summary>
    ''' <param name="transferID">Initial value of the TransferID property.</param>
    Public Shared Function CreateTorrensTransfer(transferID As Integer) As TorrensTransfer
        ' Only the key is set. The source columns and the owning certificate must be assigned
        ' separately, and this call does not attach the new object to a context.
        Dim torrensTransfer As New TorrensTransfer()
        torrensTransfer.TransferID = transferID
        Return torrensTransfer
    End Function

    #End Region
    #Region "Primitive Properties"
    
    ''' <summary>
    ''' As on the certificate, the equality test stops a same-value assignment to the key from
    ''' raising change notifications.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)> _
    <DataMemberAttribute()> _
    Public Property TransferID() As Integer
        Get
            Return _TransferID
        End Get
        Set(value As Integer)
            If _TransferID <> value Then
                ReportPropertyChanging("TransferID")
                _TransferID = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("TransferID")
            End If
        End Set
    End Property
    Private _TransferID As Integer
    
    ''' <summary>
    ''' The source certificate is recorded here as text and again as a nullable integer in
    ''' TransferredFromID. These are independent columns, and nothing in this class keeps them
    ''' consistent.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TransferredFromCertificateNumber() As String
        Get
            Return _TransferredFromCertificateNumber
        End Get
        Set(value As String)
            ReportPropertyChanging("TransferredFromCertificateNumber")
            _TransferredFromCertificateNumber = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("TransferredFromCertificateNumber")
        End Set
    End Property
    Private _TransferredFromCertificateNumber As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TransferDate() As Global.System.Nullable(Of Date)
        Get
            Return _TransferDate
        End Get
        Set(value As Global.System.Nullable(Of Date))
            ReportPropertyChanging("TransferDate")
            _TransferDate = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("TransferDate")
        End Set
    End Property
    Private _TransferDate As Global.System.Nullable(Of Date)
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TransferredFromBook() As String
        Get
            Return _TransferredFromBook
        End Get
        Set(value As String)
            ReportPropertyChanging("TransferredFromBook")
            _TransferredFromBook = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("TransferredFromBook")
        End Set
    End Property
    Private _TransferredFromBook As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TransferredFromPage() As String
        Get
            Return _TransferredFromPage
        End Get
        Set(value As String)
            ReportPropertyChanging("TransferredFromPage")
            _TransferredFromPage = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("TransferredFromPage")
        End Set
    End Property
    Private _TransferredFromPage As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TransferredFromID() As Global.System.Nullable(Of Integer)
        Get
            Return _TransferredFromID
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            ReportPropertyChanging("TransferredFromID")
            _TransferredFromID = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("TransferredFromID")
        End Set
    End Property
    Private _TransferredFromID As Global.System.Nullable(Of Integer)

    #End Region
    
    #Region "Navigation Properties"
    
    ''' <summary>
    ''' Setting this reference and adding the transfer to the certificate's Transfers collection
    ''' describe the same relationship. The getter returns Nothing until the certificate is loaded
    ''' or assigned.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensCertificateTorrensTransfer", "TorrensCertificate")> _
    Public Property TorrensCertificate() As TorrensCertificate
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificate)("Data.TorrensCertificateTorrensTransfer", "TorrensCertificate").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificate)("Data.TorrensCertificateTorrensTransfer", "TorrensCertificate").Value = value
        End Set
    End Property
    
    ''' <summary>
    ''' The setter ignores Nothing and hands any other reference to InitializeRelatedReference. The
    ''' getter returns the EntityReference, which can load the certificate on demand.
    ''' </summary>
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property TorrensCertificateReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of TorrensCertificate)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificate)("Data.TorrensCertificateTorrensTransfer", "TorrensCertificate")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of TorrensCertificate)("Data.TorrensCertificateTorrensTransfer", "TorrensCertificate", value)
            End If
        End Set
    End Property

    #End Region

    #Region "Extended Properties"
        '''<summary>
        ''' The date that the item was transferred from the certificate
        '''</summary>
    Public ReadOnly Property TransferFromRecordDate() As DateTime?
        Get
            ' The lookup uses the TransferredFromCertificateNumber text, not TransferredFromID. It
            ' runs again on every read, because the value is not stored.
            Return TorrensTransferProvider.GetTransferredFromRecordDate(Me.TransferredFromCertificateNumber)
        End Get
    End Property

        '''<summary>
        ''' The TransferToCertificateNumber
        '''</summary>
    Public ReadOnly Property TransferToCertificateNumber() As String
        Get
            ' Reads through the owning certificate without a Nothing test, so the
            ' TorrensCertificate relationship must be set or loaded before this property is read.
            Return Me.TorrensCertificate.CertificateNumber
        End Get
    End Property
#End Region

End Class
End Namespace
