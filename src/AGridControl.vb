Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO

Public Class AGridControl

    Private _mainGrid As GridView

    Public Delegate Sub StoreGridViewEventHandler(ByVal layoutValue As String)

    ''' <summary>
    ''' Raised with the layout XML text. With no handler attached, the layout is not kept.
    ''' </summary>
    Public Event StoreGridView As StoreGridViewEventHandler

    Public Sub New()
        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Assign the grid to be controlled by the user control. Should be called in the GridControl_Load event
    ''' on the form. Should only be called once.
    ''' </summary>
    ''' <param name="mainGrid"> The grid this control will be managing </param>
    Public Sub AttachGrid(ByVal mainGrid As GridView)
        ' Save and load both use this grid, so it must be attached before either is called.
        _mainGrid = mainGrid
    End Sub

    ''' <summary>
    ''' Saves right after loading, so the host receives the layout as it now stands, with filters
    ''' cleared.
    ''' </summary>
    Public Sub RestoreGridLayout(ByVal layout As String)
        LoadGridLayout(layout)
        SaveGridViewSettings()
    End Sub

    Public Sub SaveGridViewSettings()
        'SaveLayoutToXml
        'Saves the View's settings (i.e. column positions, sorting, filters, and more) to an XML file at the specified path.
        ' Use the RestoreLayoutFromStream method to restore the grid's settings.
        'SaveLayoutToStream
        'Saves the View's settings to a Stream.

        'Parameters:
        'stream Specifies a stream where layout should be stored.
        'optionsLayout Specifies options of showLayoutOptions the stored layout.

        Dim optionsLayout As OptionsLayoutGrid = GetDefaultGridOptions()
        Using stream As New System.IO.MemoryStream
            Using reader As New StreamReader(stream)
                _mainGrid.SaveLayoutToStream(stream, optionsLayout)
                ' Rewind so the reader starts at the written XML. Without it, the text read would
                ' be empty.
                stream.Position = 0
                Dim layoutValue As String = reader.ReadToEnd()
                RaiseEvent StoreGridView(layoutValue)
            End Using
        End Using
    End Sub

    Public Sub LoadGridLayout(ByVal layout As String)
        Dim optionsLayout As OptionsLayoutGrid = GetDefaultGridOptions()
        ' Null or empty text leaves the grid unchanged.
        If Not String.IsNullOrEmpty(layout) Then
            Using stream As New MemoryStream

                'Given a string of XML, write it to the in-memory string stream
                Dim writer As New System.IO.StreamWriter(stream)
                writer.WriteLine(layout)
                ' Push the buffered text into the stream before rewinding, or the grid reads
                ' nothing.
                writer.Flush()
                stream.Position = 0
                'Ok... tell the grid to load from this stream
                _mainGrid.RestoreLayoutFromStream(stream)

                'clear any filters that might be on from last time
                _mainGrid.ClearColumnsFilter()
            End Using
        End If
    End Sub


    Private Function GetDefaultGridOptions() As OptionsLayoutGrid
        Dim optionsLayout As New DevExpress.Utils.OptionsLayoutGrid
        With optionsLayout
            .Columns.StoreAllOptions = True
            .StoreDataSettings = True
            ' Columns, sorting, filters and visual options are stored, but appearance is not.
            .StoreAppearance = False
            .StoreVisualOptions = True
        End With
        Return optionsLayout
    End Function


End Class
