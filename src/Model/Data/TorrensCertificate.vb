' Maps one Torrens certificate row to an Entity Framework entity object. Scalar columns are held
' in private fields, and each setter wraps its write in ReportPropertyChanging and
' ReportPropertyChanged so the ObjectContext change tracker records the edit. The related rows
' have no fields of their own: certificate type, consideration type, deed and recorded documents,
' cancelling user, memorials and transfers. Each access fetches them from the RelationshipManager
' under the association names that the EDM attributes declare. The read-only extended properties
' at the end build on those navigation properties and turn a missing related entity into Nothing
' or an empty string. Instances come either from the factory method or from the context when it
' materializes query results, and navigation values exist only once the relationship is loaded or
' assigned.
Imports System.Runtime.Serialization
Imports AutoTorrensModule.Domain
Imports DocuProUtilities
Imports System.ComponentModel
Imports System.Data.Objects.DataClasses
Imports System.Xml.Serialization

Namespace Model.Data
''' <summary>
''' Serializable, together with DataContract using IsReference:=True, lets the entity graph
''' serialize with shared references preserved, so a cycle such as a certificate and its transfers
''' pointing back to it is written once instead of recursing. The EdmEntityType name must match the
''' conceptual model entity for the context to map this class.
''' </summary>
<Serializable()> _
<DataContractAttribute(IsReference:=True)> _
<EdmEntityTypeAttribute(NamespaceName:="Data", Name:="TorrensCertificate")> _
Public Class TorrensCertificate
    Inherits Global.System.Data.Objects.DataClasses.EntityObject
    #Region "Factory Method"
    
    ''' <summary>
    ''' Create a new TorrensCertificate object.
    ''' </summary>
    ''' <param name="certificateID">Initial value of the CertificateID property.</param>
    ''' <param name="certificateDate">Initial value of the CertificateDate property.</param>
    ''' <param name="status">Initial value of the Status property.</param>
    Public Shared Function CreateTorrensCertificate(certificateID As Integer, certificateDate As Date, status As Integer) As TorrensCertificate
        ' Sets only the three non-nullable scalar columns. Every nullable column and every
        ' relationship stays at its default until assigned, and this call does not attach the new
        ' object to any context.
        Dim torrensCertificate As New TorrensCertificate()
        torrensCertificate.CertificateID = certificateID
        torrensCertificate.CertificateDate = certificateDate
        torrensCertificate.Status = status
        Return torrensCertificate
    End Function

    #End Region
    #Region "Primitive Properties"
    
    ''' <summary>
    ''' CertificateID is the entity key. The inequality test in the setter skips both notifications
    ''' when the same value is assigned again, so re-assigning an unchanged key does nothing. A
    ''' different value on an entity the context already tracks is a key change, which Entity
    ''' Framework refuses with an exception.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)> _
    <DataMemberAttribute()> _
    Public Property CertificateID() As Integer
        Get
            Return _CertificateID
        End Get
        Set(value As Integer)
            If _CertificateID <> value Then
                ReportPropertyChanging("CertificateID")
                _CertificateID = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("CertificateID")
            End If
        End Set
    End Property
    Private _CertificateID As Integer
    
    ''' <summary>
    ''' Nullable string columns call SetValidValue with True, which accepts Nothing. Unlike the key
    ''' setter, these setters have no equality test, so assigning the value a property already holds
    ''' still raises both change notifications.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property CertificateNumber() As String
        Get
            Return _CertificateNumber
        End Get
        Set(value As String)
            ReportPropertyChanging("CertificateNumber")
            _CertificateNumber = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("CertificateNumber")
        End Set
    End Property
    Private _CertificateNumber As String
    
    ''' <summary>
    ''' CertificateDate is a non-nullable column, so it is a plain Date with no Nothing state. An
    ''' instance built with New instead of the factory holds Date.MinValue here until it is set.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)> _
    <DataMemberAttribute()> _
    Public Property CertificateDate() As Date
        Get
            Return _CertificateDate
        End Get
        Set(value As Date)
            ReportPropertyChanging("CertificateDate")
            _CertificateDate = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("CertificateDate")
        End Set
    End Property
    Private _CertificateDate As Date
    
    ''' <summary>
    ''' The Owner columns that follow are independent nullable values, and nothing ties one to
    ''' another. OwnerState is the only one stored as a nullable Integer rather than text, and
    ''' OwnerZip sits further down with the other strings.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Owner() As String
        Get
            Return _Owner
        End Get
        Set(value As String)
            ReportPropertyChanging("Owner")
            _Owner = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("Owner")
        End Set
    End Property
    Private _Owner As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerAddress() As String
        Get
            Return _OwnerAddress
        End Get
        Set(value As String)
            ReportPropertyChanging("OwnerAddress")
            _OwnerAddress = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("OwnerAddress")
        End Set
    End Property
    Private _OwnerAddress As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerCity() As String
        Get
            Return _OwnerCity
        End Get
        Set(value As String)
            ReportPropertyChanging("OwnerCity")
            _OwnerCity = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("OwnerCity")
        End Set
    End Property
    Private _OwnerCity As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerCounty() As String
        Get
            Return _OwnerCounty
        End Get
        Set(value As String)
            ReportPropertyChanging("OwnerCounty")
            _OwnerCounty = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("OwnerCounty")
        End Set
    End Property
    Private _OwnerCounty As String
    
    ''' <summary>
    ''' SetValidValue passes Nothing straight through for Nullable(Of Integer), so readers must
    ''' check HasValue before using OwnerState as a number.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerState() As Global.System.Nullable(Of Integer)
        Get
            Return _OwnerState
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            ReportPropertyChanging("OwnerState")
            _OwnerState = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("OwnerState")
        End Set
    End Property
    Private _OwnerState As Global.System.Nullable(Of Integer)
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerType() As String
        Get
            Return _OwnerType
        End Get
        Set(value As String)
            ReportPropertyChanging("OwnerType")
            _OwnerType = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("OwnerType")
        End Set
    End Property
    Private _OwnerType As String
    
    ''' <summary>
    ''' Consideration holds only the nullable Decimal amount. Its kind is held separately through
    ''' the ConsiderationType relationship below, not in this column.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Consideration() As Global.System.Nullable(Of Decimal)
        Get
            Return _Consideration
        End Get
        Set(value As Global.System.Nullable(Of Decimal))
            ReportPropertyChanging("Consideration")
            _Consideration = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("Consideration")
        End Set
    End Property
    Private _Consideration As Global.System.Nullable(Of Decimal)
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Legal() As String
        Get
            Return _Legal
        End Get
        Set(value As String)
            ReportPropertyChanging("Legal")
            _Legal = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("Legal")
        End Set
    End Property
    Private _Legal As String
    
    ''' <summary>
    ''' Status is a required Integer whose meaning comes from the TorrensStatusType enumeration
    ''' exposed through StatusText. The setter accepts any integer, including ones with no matching
    ''' enum member.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=False)> _
    <DataMemberAttribute()> _
    Public Property Status() As Integer
        Get
            Return _Status
        End Get
        Set(value As Integer)
            ReportPropertyChanging("Status")
            _Status = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("Status")
        End Set
    End Property
    Private _Status As Integer
    
    ''' <summary>
    ''' CancelledDate, CancelledByCertifcateID and the CancelledByUser relationship are separate
    ''' values. Nothing in this class sets one when another changes, so code that cancels a
    ''' certificate has to assign each one itself.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property CancelledDate() As Global.System.Nullable(Of Date)
        Get
            Return _CancelledDate
        End Get
        Set(value As Global.System.Nullable(Of Date))
            ReportPropertyChanging("CancelledDate")
            _CancelledDate = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("CancelledDate")
        End Set
    End Property
    Private _CancelledDate As Global.System.Nullable(Of Date)
    
    ''' <summary>
    ''' CancelledByCertifcateID is a plain nullable integer column, not a navigation property, so it
    ''' is never resolved to a TorrensCertificate. The string passed to ReportPropertyChanging and
    ''' ReportPropertyChanged must match the property name exactly, spelling included, or change
    ''' tracking will not find the property.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property CancelledByCertifcateID() As Global.System.Nullable(Of Integer)
        Get
            Return _CancelledByCertifcateID
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            ReportPropertyChanging("CancelledByCertifcateID")
            _CancelledByCertifcateID = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("CancelledByCertifcateID")
        End Set
    End Property
    Private _CancelledByCertifcateID As Global.System.Nullable(Of Integer)
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property OwnerZip() As String
        Get
            Return _OwnerZip
        End Get
        Set(value As String)
            ReportPropertyChanging("OwnerZip")
            _OwnerZip = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("OwnerZip")
        End Set
    End Property
    Private _OwnerZip As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property FileNumber() As String
        Get
            Return _FileNumber
        End Get
        Set(value As String)
            ReportPropertyChanging("FileNumber")
            _FileNumber = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("FileNumber")
        End Set
    End Property
    Private _FileNumber As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Volume() As String
        Get
            Return _Volume
        End Get
        Set(value As String)
            ReportPropertyChanging("Volume")
            _Volume = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("Volume")
        End Set
    End Property
    Private _Volume As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Page() As String
        Get
            Return _Page
        End Get
        Set(value As String)
            ReportPropertyChanging("Page")
            _Page = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("Page")
        End Set
    End Property
    Private _Page As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            ReportPropertyChanging("Notes")
            _Notes = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("Notes")
        End Set
    End Property
    Private _Notes As String
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property TypeReferenceNumber() As String
        Get
            Return _TypeReferenceNumber
        End Get
        Set(value As String)
            ReportPropertyChanging("TypeReferenceNumber")
            _TypeReferenceNumber = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("TypeReferenceNumber")
        End Set
    End Property
    Private _TypeReferenceNumber As String
    
    ''' <summary>
    ''' AutoUpdateDocument has three states: True, False or Nothing, and any code reading it has to
    ''' decide how to treat Nothing.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property AutoUpdateDocument() As Global.System.Nullable(Of Boolean)
        Get
            Return _AutoUpdateDocument
        End Get
        Set(value As Global.System.Nullable(Of Boolean))
            ReportPropertyChanging("AutoUpdateDocument")
            _AutoUpdateDocument = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("AutoUpdateDocument")
        End Set
    End Property
    Private _AutoUpdateDocument As Global.System.Nullable(Of Boolean)

    #End Region
    #Region "Navigation Properties"
    
    ''' <summary>
    ''' Navigation properties keep no backing field. Each get asks the RelationshipManager for the
    ''' EntityReference of the named association and returns its Value, which is Nothing until the
    ''' related row is loaded or assigned. Assigning Value replaces the relationship, and assigning
    ''' Nothing removes it. XmlIgnore and SoapIgnore keep the related entity out of XML and SOAP
    ''' output, while DataMember still includes it in data contract serialization.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensCertificateTypeTorrensCertificate", "TorrensCertificateType")> _
    Public Property CertificateType() As TorrensCertificateType
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificateType)("Data.TorrensCertificateTypeTorrensCertificate", "TorrensCertificateType").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificateType)("Data.TorrensCertificateTypeTorrensCertificate", "TorrensCertificateType").Value = value
        End Set
    End Property
    
    ''' <summary>
    ''' This Reference property exposes the EntityReference itself, used to call Load or reach the
    ''' related key without the entity. Browsable False hides it from designers. Its setter ignores
    ''' Nothing and hands any other reference to InitializeRelatedReference, which attaches a
    ''' reference built elsewhere, for example by the data contract serializer.
    ''' </summary>
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property CertificateTypeReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of TorrensCertificateType)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensCertificateType)("Data.TorrensCertificateTypeTorrensCertificate", "TorrensCertificateType")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of TorrensCertificateType)("Data.TorrensCertificateTypeTorrensCertificate", "TorrensCertificateType", value)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ConsiderationType follows the same pattern under the
    ''' TorrensConsiderationTypeTorrensCertificate association. The ConsiderationTypeName property
    ''' below reads it.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensConsiderationTypeTorrensCertificate", "TorrensConsiderationType")> _
    Public Property ConsiderationType() As TorrensConsiderationType
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensConsiderationType)("Data.TorrensConsiderationTypeTorrensCertificate", "TorrensConsiderationType").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensConsiderationType)("Data.TorrensConsiderationTypeTorrensCertificate", "TorrensConsiderationType").Value = value
        End Set
    End Property
    
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property ConsiderationTypeReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of TorrensConsiderationType)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of TorrensConsiderationType)("Data.TorrensConsiderationTypeTorrensCertificate", "TorrensConsiderationType")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of TorrensConsiderationType)("Data.TorrensConsiderationTypeTorrensCertificate", "TorrensConsiderationType", value)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DeedDocument and RecordedDocument both point at Document, through two different
    ''' associations: DocumentTorrensCertificate1 and TorrensCertificateDocument. Only the
    ''' association string tells them apart, so a wrong string silently reads or writes the other
    ''' relationship.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "DocumentTorrensCertificate1", "Document")> _
    Public Property DeedDocument() As Document
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.DocumentTorrensCertificate1", "Document").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.DocumentTorrensCertificate1", "Document").Value = value
        End Set
    End Property
    
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property DeedDocumentReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of Document)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.DocumentTorrensCertificate1", "Document")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of Document)("Data.DocumentTorrensCertificate1", "Document", value)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Memorials is a many side. The getter returns the live EntityCollection, so adding or
    ''' removing items changes relationships in the context directly. Before loading, the collection
    ''' is empty rather than Nothing. Like the Reference setters, the setter ignores Nothing and
    ''' passes any other collection to InitializeRelatedCollection.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensCertificateTorrensMemorial", "TorrensMemorial")> _
    Public Property Memorials() As EntityCollection(Of TorrensMemorial)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of TorrensMemorial)("Data.TorrensCertificateTorrensMemorial", "TorrensMemorial")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of TorrensMemorial)("Data.TorrensCertificateTorrensMemorial", "TorrensMemorial", value)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Transfers is the collection end of the association whose single end is
    ''' TorrensTransfer.TorrensCertificate. Adding a transfer here and setting that transfer's
    ''' TorrensCertificate are two views of one link, and the context keeps both ends in step.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensCertificateTorrensTransfer", "TorrensTransfer")> _
    Public Property Transfers() As EntityCollection(Of TorrensTransfer)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of TorrensTransfer)("Data.TorrensCertificateTorrensTransfer", "TorrensTransfer")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of TorrensTransfer)("Data.TorrensCertificateTorrensTransfer", "TorrensTransfer", value)
            End If
        End Set
    End Property
    
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "TorrensCertificateDocument", "Document")> _
    Public Property RecordedDocument() As Document
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.TorrensCertificateDocument", "Document").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.TorrensCertificateDocument", "Document").Value = value
        End Set
    End Property
    
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property RecordedDocumentReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of Document)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of Document)("Data.TorrensCertificateDocument", "Document")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of Document)("Data.TorrensCertificateDocument", "Document", value)
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' CancelledByUser links to User through the UserTorrensCertificate association.
    ''' CancelledByUserName below reads it.
    ''' </summary>
    <XmlIgnoreAttribute()> _
    <SoapIgnoreAttribute()> _
    <DataMemberAttribute()> _
    <EdmRelationshipNavigationPropertyAttribute("Data", "UserTorrensCertificate", "User")> _
    Public Property CancelledByUser() As User
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("Data.UserTorrensCertificate", "User").Value
        End Get
        Set
            DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("Data.UserTorrensCertificate", "User").Value = value
        End Set
    End Property
    
    <BrowsableAttribute(False)> _
    <DataMemberAttribute()> _
    Public Property CancelledByUserReference() As Global.System.Data.Objects.DataClasses.EntityReference(Of User)
        Get
            Return DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of User)("Data.UserTorrensCertificate", "User")
        End Get
        Set
            If (Not value Is Nothing) Then
                DirectCast(Me, Global.System.Data.Objects.DataClasses.IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of User)("Data.UserTorrensCertificate", "User", value)
            End If
        End Set
    End Property

    #End Region

    #Region "Extended Properties"
    ''' <summary>
    ''' Extended properties carry no EDM attribute, so they are not mapped columns: they are
    ''' computed on each read and cannot appear in LINQ to Entities queries. This one returns
    ''' Nothing when no recorded document is attached or loaded and otherwise that document's DocID,
    ''' so callers can tell the absence of a document from an ID.
    ''' </summary>
    Public ReadOnly Property RecordedDocumentId As Integer?
        Get
            If RecordedDocument Is Nothing Then
                Return Nothing
            End If
            Return RecordedDocument.DocID
        End Get
    End Property

    ''' <summary>
    ''' Follows the same Nothing rule, reading RecordDateTime from the recorded document. For
    ''' example, a certificate whose recorded document reference was never loaded returns Nothing
    ''' here even if its row has a document, unless the context loads it lazily.
    ''' </summary>
    Public ReadOnly Property RecordedDateTime As Date?
        Get
            If RecordedDocument Is Nothing Then
                Return Nothing
            End If
            Return RecordedDocument.RecordDateTime
        End Get
    End Property

    ''' <summary>
    ''' The name helpers return an empty string rather than Nothing when the related entity is
    ''' absent, so the result can be concatenated or compared without a null check.
    ''' </summary>
    Public ReadOnly Property ConsiderationTypeName() As String
        Get
            If ConsiderationType Is Nothing Then
                Return ""
            End If
            Return ConsiderationType.Name
        End Get
    End Property
    
    ''' <summary>
    ''' The Is test is a reference check, so it does not invoke the = and &lt;&gt; operators that
    ''' TorrensCertificateType defines on its key.
    ''' </summary>
    Public ReadOnly Property CertificateTypeName() As String
        Get
            If CertificateType Is Nothing Then
                Return ""
            End If
            Return CertificateType.CertificateTypeName
        End Get
    End Property

    Public ReadOnly Property CancelledByUserName() As String
        Get
            If CancelledByUser Is Nothing Then
                Return ""
            End If
            Return CancelledByUser.UserName
        End Get
    End Property

    ''' <summary>
    ''' CType to an enum does not check that the value is a defined member. A Status of 99 with no
    ''' matching member comes back as a TorrensStatusType holding 99 instead of raising an error.
    ''' </summary>
    Public ReadOnly Property StatusText As TorrensStatusType
        Get
            Return CType(Status, TorrensStatusType)
        End Get
    End Property
#End Region

End Class
End Namespace
