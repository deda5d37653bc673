' An Entity Framework entity holds one row of recorder term history: an integer key, a name, a
' required start date and an optional end date. Each property setter wraps its field write in
' change notifications, so the object context that tracks this EntityObject sees every edit.
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization

Namespace Model.Data
<EdmEntityTypeAttribute(NamespaceName:="Data", Name:="RecorderTermHistory")>
<Serializable(), DataContractAttribute(IsReference:=True)>
Public Class RecorderTermHistory
    Inherits EntityObject
    '''<summary>
    ''' Create a new RecorderTermHistory object.
    '''</summary>
    '''<param name="recorderTermHistoryId">Initial value of the RecorderTermHistoryId property.</param>
    '''<param name="name">Initial value of the Name property.</param>
    '''<param name="termStart">Initial value of the TermStart property.</param>
    Public Shared Function CreateRecorderTermHistory(ByVal recorderTermHistoryId As Integer, ByVal name As String, ByVal termStart As Date) As RecorderTermHistory
        ' The factory fills only the three non-nullable properties, so TermEnd begins as Nothing.
        Dim entity As New RecorderTermHistory()
        entity.RecorderTermHistoryId = recorderTermHistoryId
        entity.Name = name
        entity.TermStart = termStart
        Return entity
    End Function

    ''Properties
    <EdmScalarPropertyAttribute(EntityKeyProperty:=True, IsNullable:=False)>
    <DataMemberAttribute()>
    Public Property RecorderTermHistoryId() As Integer
        Get
            Return _RecorderTermHistoryId
        End Get
        Set(ByVal value As Integer)
            ' Only the key compares old and new values, so assigning the same id raises no
            ' notifications; the other setters report a change on every assignment, even an
            ' unchanged one.
            If _RecorderTermHistoryId <> value Then
                ReportPropertyChanging("RecorderTermHistoryId")
                _RecorderTermHistoryId = StructuralObject.SetValidValue(value)
                ReportPropertyChanged("RecorderTermHistoryId")
            End If
        End Set
    End Property
    Private _RecorderTermHistoryId As Integer
    <EdmScalarPropertyAttribute(IsNullable:=False)>
    <DataMemberAttribute()>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            ' The Changing and Changed calls must bracket the field write, so the change tracker
            ' can capture the original value before it is replaced.
            ReportPropertyChanging("Name")
            ' The False argument marks Name as non-nullable, so SetValidValue rejects Nothing
            ' instead of storing it.
            _Name = StructuralObject.SetValidValue(value, False)
            ReportPropertyChanged("Name")
        End Set
    End Property
    Private _Name As String
    <EdmScalarPropertyAttribute(IsNullable:=False)>
    <DataMemberAttribute()>
    Public Property TermStart() As Date
        Get
            Return _TermStart
        End Get
        Set(ByVal value As Date)
            ReportPropertyChanging("TermStart")
            _TermStart = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("TermStart")
        End Set
    End Property
    Private _TermStart As Date
    <EdmScalarPropertyAttribute(IsNullable:=True)>
    <DataMemberAttribute()>
    Public Property TermEnd() As Nullable(Of Date)
        Get
            Return _TermEnd
        End Get
        Set(ByVal value As Nullable(Of Date))
            ReportPropertyChanging("TermEnd")
            ' Nothing is accepted here, which matches IsNullable:=True on this property.
            _TermEnd = StructuralObject.SetValidValue(value)
            ReportPropertyChanged("TermEnd")
        End Set
    End Property
    Private _TermEnd As Nullable(Of Date)

End Class
End Namespace
