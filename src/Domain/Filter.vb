' Holds a filter's query values in a Hashtable keyed by ParameterType, along with a filter type
' and header text. Each constructor decides which keys exist: a date range, a single ID, or none.
' Callers read and change values through the default indexer.
Imports AutoTorrensModule.Domain.TypeDefinition

Namespace Domain
Public Class Filter
    Implements IFilter
    Private _parameters As New Hashtable()
#Region "Properties"
    ''' <summary>
    ''' Hashtable returns Nothing for a key that was never set instead of throwing, and the setter
    ''' adds a missing key or replaces an existing one.
    ''' </summary>
    Default Public Property Parameter(ByVal type As ParameterType) As Object Implements IFilter.Parameter
        Get
            Return _parameters(type)
        End Get
        Set(ByVal value As Object)
            _parameters(type) = value
        End Set
    End Property

    Private _torrensType As AutoTorrensModule.Domain.TypeDefinition.TorrensFilterType
    Public ReadOnly Property Type() As AutoTorrensModule.Domain.TypeDefinition.TorrensFilterType
        Get
            Return _torrensType
        End Get
    End Property

    Private _headerText As String = "Torrens Certificates"
    Public Property HeaderText() As String
        Get
            Return _headerText
        End Get
        Set(ByVal value As String)
            _headerText = value
        End Set
    End Property

#End Region

    Public Sub New(ByVal startDate As DateTime?, ByVal endDate As DateTime?, ByVal type As AutoTorrensModule.Domain.TypeDefinition.TorrensFilterType, ByVal headerText As String)
        'Add Date Range Parameters
        _parameters.Add(TypeDefinition.ParameterType.StartDate, If(startDate.HasValue, startDate.Value, DateTime.MinValue))
        ' A missing bound becomes an open end, so passing only startDate stores EndDate as
        ' DateTime.MaxValue.
        _parameters.Add(TypeDefinition.ParameterType.EndDate, If(endDate.HasValue, endDate.Value, DateTime.MaxValue))
        _torrensType = type
        _headerText = headerText
    End Sub

    Public Sub New(ByVal Id As String, ByVal type As AutoTorrensModule.Domain.TypeDefinition.TorrensFilterType, ByVal headerText As String)
        ' Only the ID key is stored, so StartDate and EndDate read as Nothing.
        _parameters.Add(TypeDefinition.ParameterType.ID, Id)
        _torrensType = type
        _headerText = headerText
    End Sub

    Public Sub New(ByVal filterType As AutoTorrensModule.Domain.TypeDefinition.TorrensFilterType, ByVal headerText As String)
        _torrensType = filterType
        _headerText = headerText
    End Sub

    Public Sub New()
        _torrensType = TorrensFilterType.Week
        ' The seven-day span appears only in the text and no date parameters are stored; if Today
        ' is the 10th, the header shows the 3rd to the 10th.
        _headerText = "This Week's Torrens Certificates [" & Today.Subtract(New TimeSpan(7, 0, 0, 0)).ToShortDateString & " - " & Today.ToShortDateString & "]"
    End Sub
End Class
End Namespace
