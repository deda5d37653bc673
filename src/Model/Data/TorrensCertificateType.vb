' Maps a certificate type lookup row to an Entity Framework entity holding a key, a display name,
' an active flag and a report definition ID, using the same notifying setter pattern as the other
' entities. It also redefines = and <> so two instances compare by CertificateTypeID alone, which
' lets code compare type objects from different loads or from the factory by key.
Imports System.Runtime.Serialization
Imports System.Data.Objects.DataClasses

Namespace Model.Data
<Serializable()> _
<DataContractAttribute(IsReference:=True)> _
<EdmEntityTypeAttribute(NamespaceName:="Data", Name:="TorrensCertificateType")> _
Public Class TorrensCertificateType
    Inherits Global.System.Data.Objects.DataClasses.EntityObject
    
    ''' <summary>
    ''' Equality looks only at CertificateTypeID. Two instances with ID 3 compare equal even when
    ''' their names or Active flags differ, and even though they are distinct objects. Equals and
    ''' GetHashCode are not overridden here, so collections and dictionaries do not use this key
    ''' comparison.
    ''' </summary>
    Public Shared Operator =(ByVal firstCertificateType As TorrensCertificateType, ByVal secondCertificateType As TorrensCertificateType) As Boolean
        Return firstCertificateType.CertificateTypeID = secondCertificateType.CertificateTypeID
    End Operator


    ''' <summary>
    ''' Compares the same key as =, so &lt;&gt; is always its exact negation.
    ''' </summary>
    Public Shared Operator <>(ByVal firstCertificateType As TorrensCertificateType, ByVal secondCertificateType As TorrensCertificateType) As Boolean
        Return firstCertificateType.CertificateTypeID <> secondCertificateType.CertificateTypeID
    End Operator

    #Region "Factory Method"
    
    ''' <summary>
    ''' Create a new TorrensCertificateType object.
    ''' </summary>
    ''' <param name="certificateTypeID">Initial value of the CertificateTypeID property.</param>
    Public Shared Function CreateTorrensCertificateType(certificateTypeID As Integer) As TorrensCertificateType
        ' Only the key is set. CertificateTypeName, Active and ReportDefinitionID stay Nothing
        ' until assigned.
        Dim torrensCertificateType As New TorrensCertificateType()
        torrensCertificateType.CertificateTypeID = certificateTypeID
        Return torrensCertificateType
    End Function

    #End Region
    #Region "Primitive Properties"
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)> _
    <DataMemberAttribute()> _
    Public Property CertificateTypeID() As Integer
        Get
            Return _CertificateTypeID
        End Get
        Set(value As Integer)
            If _CertificateTypeID <> value Then
                ReportPropertyChanging("CertificateTypeID")
                _CertificateTypeID = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("CertificateTypeID")
            End If
        End Set
    End Property
    Private _CertificateTypeID As Integer
    
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property CertificateTypeName() As String
        Get
            Return _CertificateTypeName
        End Get
        Set(value As String)
            ReportPropertyChanging("CertificateTypeName")
            _CertificateTypeName = StructuralObject.SetValidValue(value, True)
            ReportPropertyChanged("CertificateTypeName")
        End Set
    End Property
    Private _CertificateTypeName As String
    
    ''' <summary>
    ''' Because Active is nullable, a row can be neither active nor inactive, and code filtering on
    ''' it must decide how to treat Nothing.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property Active() As Global.System.Nullable(Of Boolean)
        Get
            Return _Active
        End Get
        Set(value As Global.System.Nullable(Of Boolean))
            ReportPropertyChanging("Active")
            _Active = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("Active")
        End Set
    End Property
    Private _Active As Global.System.Nullable(Of Boolean)
    
    ''' <summary>
    ''' ReportDefinitionID is a plain nullable integer column, not a relationship, so nothing here
    ''' loads or checks the definition it refers to.
    ''' </summary>
    <EdmScalarPropertyAttribute(EntityKeyProperty:=False, IsNullable:=True)> _
    <DataMemberAttribute()> _
    Public Property ReportDefinitionID() As Global.System.Nullable(Of Integer)
        Get
            Return _ReportDefinitionID
        End Get
        Set(value As Global.System.Nullable(Of Integer))
            ReportPropertyChanging("ReportDefinitionID")
            _ReportDefinitionID = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("ReportDefinitionID")
        End Set
    End Property
    Private _ReportDefinitionID As Global.System.Nullable(Of Integer)

    #End Region

End Class
End Namespace
