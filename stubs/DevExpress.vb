' Stand-in for the DevExpress WinForms libraries (DevExpress.Data, DevExpress.Utils,
' DevExpress.XtraEditors, DevExpress.XtraGrid). It is a small stand-in written for this module:
' it holds only the types and members the module's code calls, and is not vendor code.

Namespace DevExpress.Data

    ''' <summary>
    ''' The sort direction of a grid column.
    ''' </summary>
    Public Enum ColumnSortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

End Namespace

Namespace DevExpress.Utils

    ''' <summary>
    ''' Base of the options that say which parts of a view's layout are stored.
    ''' A view given a plain <see cref="OptionsLayoutBase"/> stores every part it knows.
    ''' </summary>
    Public Class OptionsLayoutBase
    End Class

    ''' <summary>
    ''' Options that say which column settings are stored with a layout.
    ''' </summary>
    Public Class OptionsColumnLayout

        ''' <summary>
        ''' When True, column positions, visibility and widths are stored even if
        ''' <see cref="OptionsLayoutGrid.StoreVisualOptions"/> is False.
        ''' </summary>
        Public Property StoreAllOptions As Boolean = False

    End Class

    ''' <summary>
    ''' Options that say which parts of a grid view's layout are stored.
    ''' </summary>
    Public Class OptionsLayoutGrid
        Inherits OptionsLayoutBase

        ''' <summary>
        ''' Column-level options.
        ''' </summary>
        Public ReadOnly Property Columns As New OptionsColumnLayout()

        ''' <summary>
        ''' When True, each column's sort order and filter are stored.
        ''' </summary>
        Public Property StoreDataSettings As Boolean = True

        ''' <summary>
        ''' When True, appearance would be stored. This stand-in has no appearance to store.
        ''' </summary>
        Public Property StoreAppearance As Boolean = False

        ''' <summary>
        ''' When True, each column's position, visibility and width are stored.
        ''' </summary>
        Public Property StoreVisualOptions As Boolean = True

    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>
    ''' One side button of a <see cref="Global.DevExpress.XtraEditors.ButtonEdit"/>.
    ''' </summary>
    Public Class EditorButton

        Private _enabled As Boolean = True

        ''' <summary>
        ''' Raised when <see cref="Enabled"/> changes.
        ''' </summary>
        Public Event Changed As EventHandler

        ''' <summary>
        ''' Creates a button showing <paramref name="caption"/>.
        ''' </summary>
        Public Sub New(caption As String)
            Me.Caption = If(caption, String.Empty)
        End Sub

        ''' <summary>
        ''' The text shown on the button.
        ''' </summary>
        Public ReadOnly Property Caption As String

        ''' <summary>
        ''' Whether the button can be clicked.
        ''' </summary>
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                If value <> _enabled Then
                    _enabled = value
                    RaiseEvent Changed(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Any value the caller wants to keep with the button.
        ''' </summary>
        Public Property Tag As Object

    End Class

    ''' <summary>
    ''' The ordered side buttons of an editor. It reports additions and changes to its buttons.
    ''' </summary>
    Public Class EditorButtonCollection
        Inherits Collection(Of EditorButton)

        ''' <summary>
        ''' Raised when a button is added.
        ''' </summary>
        Public Event CollectionChanged As EventHandler

        ''' <summary>
        ''' Raised when a button in the collection changes; the sender is that button.
        ''' </summary>
        Public Event ButtonChanged As EventHandler

        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            MyBase.InsertItem(index, item)
            AddHandler item.Changed, AddressOf OnButtonChanged
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub OnButtonChanged(sender As Object, e As EventArgs)
            RaiseEvent ButtonChanged(sender, e)
        End Sub

    End Class

    ''' <summary>
    ''' Data of the <see cref="Global.DevExpress.XtraEditors.ButtonEdit.ButtonClick"/> event.
    ''' </summary>
    Public Class ButtonPressedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Creates the event data for <paramref name="button"/>.
        ''' </summary>
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub

        ''' <summary>
        ''' The button that was clicked.
        ''' </summary>
        Public ReadOnly Property Button As EditorButton

    End Class

    ''' <summary>
    ''' Handles a click on a side button of an editor.
    ''' </summary>
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>
    ''' The settings of a <see cref="Global.DevExpress.XtraEditors.ButtonEdit"/>.
    ''' </summary>
    Public Class RepositoryItemButtonEdit

        ''' <summary>
        ''' The side buttons, in order from left to right.
        ''' </summary>
        Public ReadOnly Property Buttons As New Global.DevExpress.XtraEditors.Controls.EditorButtonCollection()

    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' A plain push button.
    ''' </summary>
    Public Class SimpleButton
        Inherits Button
    End Class

    ''' <summary>
    ''' A text box with side buttons. Each <see cref="Global.DevExpress.XtraEditors.Controls.EditorButton"/>
    ''' in <c>Properties.Buttons</c> is shown as a small button on the right; clicking it raises
    ''' <see cref="ButtonClick"/>.
    ''' </summary>
    Public Class ButtonEdit
        Inherits UserControl

        Private Const MinButtonWidth As Integer = 24

        Private ReadOnly _textBox As New TextBox()
        Private ReadOnly _buttonControls As New List(Of Button)()

        ''' <summary>
        ''' Raised when an enabled side button is clicked.
        ''' </summary>
        Public Event ButtonClick As Global.DevExpress.XtraEditors.Controls.ButtonPressedEventHandler

        ''' <summary>
        ''' Creates an editor with no side buttons.
        ''' </summary>
        Public Sub New()
            _textBox.Dock = DockStyle.Fill
            Me.Controls.Add(_textBox)
            Me.Size = New Size(150, _textBox.PreferredHeight)
            AddHandler _textBox.TextChanged, AddressOf TextBoxTextChanged
            AddHandler Properties.Buttons.CollectionChanged, AddressOf ButtonsCollectionChanged
            AddHandler Properties.Buttons.ButtonChanged, AddressOf ButtonChanged
        End Sub

        ''' <summary>
        ''' The editor's settings, including its side buttons.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As New Global.DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()

        ''' <summary>
        ''' The text shown in the text box.
        ''' </summary>
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always),
         DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                If _textBox Is Nothing Then Return MyBase.Text
                Return _textBox.Text
            End Get
            Set(value As String)
                If _textBox Is Nothing Then
                    MyBase.Text = value
                Else
                    _textBox.Text = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raises <see cref="ButtonClick"/> for <paramref name="button"/> if it is enabled.
        ''' </summary>
        Public Sub PerformClick(button As Global.DevExpress.XtraEditors.Controls.EditorButton)
            If button IsNot Nothing AndAlso button.Enabled Then
                OnButtonClick(New Global.DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(button))
            End If
        End Sub

        ''' <summary>
        ''' Raises <see cref="ButtonClick"/>.
        ''' </summary>
        Protected Overridable Sub OnButtonClick(e As Global.DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
            RaiseEvent ButtonClick(Me, e)
        End Sub

        Private Sub TextBoxTextChanged(sender As Object, e As EventArgs)
            OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' Replaces the shown buttons with one per editor button, in collection order.
        ''' Right-docked controls added later are docked first, at the right edge, so the last button sits rightmost.
        ''' </summary>
        Private Sub ButtonsCollectionChanged(sender As Object, e As EventArgs)
            For Each shown As Button In _buttonControls
                Me.Controls.Remove(shown)
                shown.Dispose()
            Next
            _buttonControls.Clear()
            For Each editorButton As Global.DevExpress.XtraEditors.Controls.EditorButton In Properties.Buttons
                Dim shown As New Button() With {.Dock = DockStyle.Right, .TabStop = False, .Tag = editorButton}
                ShowButtonState(shown, editorButton)
                AddHandler shown.Click, AddressOf ShownButtonClick
                _buttonControls.Add(shown)
            Next
            For Each shown As Button In _buttonControls
                Me.Controls.Add(shown)
            Next
            _textBox.BringToFront()
        End Sub

        Private Sub ButtonChanged(sender As Object, e As EventArgs)
            Dim index As Integer = Properties.Buttons.IndexOf(DirectCast(sender, Global.DevExpress.XtraEditors.Controls.EditorButton))
            If index >= 0 AndAlso index < _buttonControls.Count Then
                ShowButtonState(_buttonControls(index), Properties.Buttons(index))
            End If
        End Sub

        Private Sub ShowButtonState(shown As Button, editorButton As Global.DevExpress.XtraEditors.Controls.EditorButton)
            shown.Text = editorButton.Caption
            shown.Enabled = editorButton.Enabled
            shown.Width = Math.Max(MinButtonWidth, TextRenderer.MeasureText(editorButton.Caption, shown.Font).Width + 10)
        End Sub

        Private Sub ShownButtonClick(sender As Object, e As EventArgs)
            PerformClick(DirectCast(DirectCast(sender, Button).Tag, Global.DevExpress.XtraEditors.Controls.EditorButton))
        End Sub

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>
    ''' One column of a grid view. A new column is hidden (<see cref="VisibleIndex"/> is -1).
    ''' </summary>
    Public Class GridColumn

        Private _filterText As String = String.Empty

        ''' <summary>
        ''' The stored position among visible columns, or -1 when hidden.
        ''' </summary>
        Friend VisibleIndexValue As Integer = -1

        ''' <summary>
        ''' The collection the column belongs to, if any.
        ''' </summary>
        Friend Owner As GridColumnCollection

        ''' <summary>
        ''' The name of the data field the column shows; it identifies the column in a layout.
        ''' </summary>
        Public Property FieldName As String = String.Empty

        ''' <summary>
        ''' The column width in pixels.
        ''' </summary>
        Public Property Width As Integer = 75

        ''' <summary>
        ''' How the rows are sorted by this column.
        ''' </summary>
        Public Property SortOrder As Global.DevExpress.Data.ColumnSortOrder = Global.DevExpress.Data.ColumnSortOrder.None

        ''' <summary>
        ''' The column's filter; empty when the column is not filtered.
        ''' </summary>
        Public Property FilterText As String
            Get
                Return _filterText
            End Get
            Set(value As String)
                _filterText = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>
        ''' The position among the visible columns, or -1 when hidden. Setting it moves the
        ''' column there and renumbers the other visible columns of the view.
        ''' </summary>
        Public Property VisibleIndex As Integer
            Get
                Return VisibleIndexValue
            End Get
            Set(value As Integer)
                If Owner Is Nothing Then
                    VisibleIndexValue = Math.Max(-1, value)
                Else
                    Owner.MoveTo(Me, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whether the column is shown. Setting False hides it; setting True on a hidden column
        ''' shows it after the last visible column.
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return VisibleIndexValue >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Return
                If Not value Then
                    VisibleIndex = -1
                ElseIf Owner Is Nothing Then
                    VisibleIndex = 0
                Else
                    VisibleIndex = Owner.VisibleCount
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The columns of a grid view. It keeps the visible columns numbered 0, 1, 2, ...
    ''' </summary>
    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        ''' <summary>
        ''' The column with the given field name, or Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Items.FirstOrDefault(Function(column) String.Equals(column.FieldName, fieldName, StringComparison.Ordinal))
            End Get
        End Property

        ''' <summary>
        ''' Adds a hidden column for <paramref name="fieldName"/> and returns it.
        ''' </summary>
        Public Function AddField(fieldName As String) As GridColumn
            Dim column As New GridColumn() With {.FieldName = fieldName}
            Add(column)
            Return column
        End Function

        ''' <summary>
        ''' The number of visible columns.
        ''' </summary>
        Friend ReadOnly Property VisibleCount As Integer
            Get
                Return Items.Where(Function(column) column.VisibleIndexValue >= 0).Count()
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            Attach(item)
            Dim requested As Integer = item.VisibleIndexValue
            item.VisibleIndexValue = -1
            MyBase.InsertItem(index, item)
            If requested >= 0 Then MoveTo(item, requested)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As GridColumn)
            If Object.ReferenceEquals(Me(index), item) Then Return
            RemoveItem(index)
            InsertItem(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            Renumber()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each column As GridColumn In Items
                column.Owner = Nothing
            Next
            MyBase.ClearItems()
        End Sub

        ''' <summary>
        ''' Puts <paramref name="column"/> at visible position <paramref name="index"/> (hides it
        ''' when negative; an index past the end puts it last) and renumbers the visible columns.
        ''' </summary>
        Friend Sub MoveTo(column As GridColumn, index As Integer)
            Dim order As List(Of GridColumn) = VisibleInOrder().Where(Function(c) c IsNot column).ToList()
            column.VisibleIndexValue = -1
            If index >= 0 Then order.Insert(Math.Min(index, order.Count), column)
            Number(order)
        End Sub

        ''' <summary>
        ''' Renumbers the visible columns 0, 1, 2, ... keeping their order (ties keep
        ''' collection order).
        ''' </summary>
        Friend Sub Renumber()
            Number(VisibleInOrder())
        End Sub

        Private Function VisibleInOrder() As List(Of GridColumn)
            Return Items.Where(Function(column) column.VisibleIndexValue >= 0).
                OrderBy(Function(column) column.VisibleIndexValue).ToList()
        End Function

        Private Shared Sub Number(order As List(Of GridColumn))
            For position As Integer = 0 To order.Count - 1
                order(position).VisibleIndexValue = position
            Next
        End Sub

        Private Sub Attach(item As GridColumn)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            If item.Owner IsNot Nothing Then
                Throw New InvalidOperationException("The column already belongs to a view.")
            End If
            item.Owner = Me
        End Sub

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    ''' <summary>
    ''' Base of the grid views. A view stores its layout as XML and restores it from XML.
    ''' The view is not drawn.
    ''' </summary>
    Public MustInherit Class BaseView
        Inherits Component

        ''' <summary>
        ''' Writes the layout as XML to <paramref name="stream"/>, which is left open.
        ''' <paramref name="options"/> says which parts are written; Nothing writes them all.
        ''' </summary>
        Public Sub SaveLayoutToStream(stream As Stream, options As Global.DevExpress.Utils.OptionsLayoutBase)
            If stream Is Nothing Then Throw New ArgumentNullException(NameOf(stream))
            Dim settings As New System.Xml.XmlWriterSettings() With {
                .Encoding = New System.Text.UTF8Encoding(False),
                .Indent = True,
                .CloseOutput = False}
            Using writer As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(stream, settings)
                Dim document As New XDocument(SaveLayout(options))
                document.Save(writer)
            End Using
        End Sub

        ''' <summary>
        ''' Reads an XML layout from <paramref name="stream"/> and applies it. Settings absent
        ''' from the XML are left as they are.
        ''' </summary>
        Public Sub RestoreLayoutFromStream(stream As Stream)
            If stream Is Nothing Then Throw New ArgumentNullException(NameOf(stream))
            ApplyLayout(XDocument.Load(stream).Root)
        End Sub

        ''' <summary>
        ''' Builds the layout element that <see cref="SaveLayoutToStream"/> writes.
        ''' </summary>
        Protected MustOverride Function SaveLayout(options As Global.DevExpress.Utils.OptionsLayoutBase) As XElement

        ''' <summary>
        ''' Applies a layout element read by <see cref="RestoreLayoutFromStream"/>.
        ''' </summary>
        Protected MustOverride Sub ApplyLayout(layout As XElement)

    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>
    ''' A grid view: its columns with their order, visibility, width, sort and filter.
    ''' </summary>
    Public Class GridView
        Inherits Global.DevExpress.XtraGrid.Views.Base.BaseView

        Private Const LayoutElement As String = "GridViewLayout"
        Private Const ColumnElement As String = "Column"

        ''' <summary>
        ''' The view's columns.
        ''' </summary>
        Public ReadOnly Property Columns As New Global.DevExpress.XtraGrid.Columns.GridColumnCollection()

        ''' <summary>
        ''' Removes the filter of every column.
        ''' </summary>
        Public Sub ClearColumnsFilter()
            For Each column As Global.DevExpress.XtraGrid.Columns.GridColumn In Columns
                column.FilterText = String.Empty
            Next
        End Sub

        ''' <summary>
        ''' One Column element per column. Sort and filter are written when StoreDataSettings
        ''' is True; position, visibility and width when StoreVisualOptions or
        ''' Columns.StoreAllOptions is True. Options other than OptionsLayoutGrid write all.
        ''' </summary>
        Protected Overrides Function SaveLayout(options As Global.DevExpress.Utils.OptionsLayoutBase) As XElement
            Dim gridOptions As Global.DevExpress.Utils.OptionsLayoutGrid = TryCast(options, Global.DevExpress.Utils.OptionsLayoutGrid)
            Dim storeData As Boolean = gridOptions Is Nothing OrElse gridOptions.StoreDataSettings
            Dim storeVisual As Boolean = gridOptions Is Nothing OrElse gridOptions.StoreVisualOptions OrElse gridOptions.Columns.StoreAllOptions
            Dim layout As New XElement(LayoutElement)
            For Each column As Global.DevExpress.XtraGrid.Columns.GridColumn In Columns
                Dim element As New XElement(ColumnElement, New XAttribute("FieldName", column.FieldName))
                If storeVisual Then
                    element.Add(New XAttribute("VisibleIndex", column.VisibleIndex),
                                New XAttribute("Visible", column.Visible),
                                New XAttribute("Width", column.Width))
                End If
                If storeData Then
                    element.Add(New XAttribute("SortOrder", column.SortOrder.ToString()),
                                New XAttribute("FilterText", column.FilterText))
                End If
                layout.Add(element)
            Next
            Return layout
        End Function

        ''' <summary>
        ''' Applies each Column element to the column with the same FieldName, then renumbers
        ''' the visible columns. A Visible attribute is used only when VisibleIndex is absent.
        ''' </summary>
        Protected Overrides Sub ApplyLayout(layout As XElement)
            If layout Is Nothing Then Return
            For Each element As XElement In layout.Elements(ColumnElement)
                Dim column As Global.DevExpress.XtraGrid.Columns.GridColumn = Columns(CStr(element.Attribute("FieldName")))
                If column Is Nothing Then Continue For
                Dim visibleIndex As XAttribute = element.Attribute("VisibleIndex")
                Dim visible As XAttribute = element.Attribute("Visible")
                If visibleIndex IsNot Nothing Then
                    column.VisibleIndexValue = Math.Max(-1, System.Xml.XmlConvert.ToInt32(visibleIndex.Value))
                ElseIf visible IsNot Nothing Then
                    If Not System.Xml.XmlConvert.ToBoolean(visible.Value) Then
                        column.VisibleIndexValue = -1
                    ElseIf column.VisibleIndexValue < 0 Then
                        column.VisibleIndexValue = Integer.MaxValue
                    End If
                End If
                Dim width As XAttribute = element.Attribute("Width")
                If width IsNot Nothing Then column.Width = System.Xml.XmlConvert.ToInt32(width.Value)
                Dim sortOrder As XAttribute = element.Attribute("SortOrder")
                If sortOrder IsNot Nothing Then
                    column.SortOrder = DirectCast([Enum].Parse(GetType(Global.DevExpress.Data.ColumnSortOrder), sortOrder.Value), Global.DevExpress.Data.ColumnSortOrder)
                End If
                Dim filterText As XAttribute = element.Attribute("FilterText")
                If filterText IsNot Nothing Then column.FilterText = filterText.Value
            Next
            Columns.Renumber()
        End Sub

    End Class

End Namespace
