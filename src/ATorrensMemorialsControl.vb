' Shows a list of memorials in a ListView and lets the user add, edit, delete, reorder and step
' through them. Subclasses build the UI in the designer and pass each control to an Attach method,
' which wires its handlers and stores it in a field. Those fields must be attached before
' LoadMemorials, SetSecurity or the button handlers run. Data comes in through LoadMemorials,
' which sorts the shared _memorials list by SortOrder and redraws the view; SaveMemorial and
' DeleteMemorial change that same list and redraw it. Add and edit requests leave the control as
' MemorialSelected, double-clicks raise DocumentSelected, and column widths are kept per user
' between Load and Closing.
Imports System.ComponentModel
Imports AutoTorrensModule.Domain
Imports DevExpress.XtraEditors

Public Class ATorrensMemorialsControl : Inherits AControl : Implements ITorrensMemorialsControl

    ''' <summary>
    ''' Chooses which memorial FireSelectedMemorialEvent sends out: a fresh one for Add, or the
    ''' selected row's memorial for Edit.
    ''' </summary>
    Private Enum ChangeType
        Add = 1
        Edit = 2
    End Enum

#Region " Class Variables "
    Private WithEvents _activeControl As Control
    ''' <summary>
    ''' The working list used by every load, save, delete and reorder method. LoadMemorials stores
    ''' the caller's own list object instead of copying it, so changes made here also show in the
    ''' caller's list and in Memorials.
    ''' </summary>
    Private _memorials As List(Of ITorrensMemorial)
    ''' <summary>
    ''' The instance created here is replaced when a subclass calls AttachListView.
    ''' </summary>
    Private WithEvents _listView As New ListView
    Private WithEvents _navigationText As ButtonEdit = Nothing
    Private WithEvents _addMemorialButton As SimpleButton = Nothing
    ''' <summary>
    ''' The Can flags default to true and are only applied to buttons when a button is attached or
    ''' SetSecurity runs, so changing them later does not update the buttons by itself.
    ''' </summary>
    Private _allowAddMemorials As Boolean = True
    Private WithEvents _editButton As SimpleButton = Nothing
    Private _allowEditMemorials As Boolean = True
    Private WithEvents _deleteButton As SimpleButton = Nothing
    Private _allowDeleteMemorials As Boolean = True
    Private WithEvents _moveUpButton As SimpleButton = Nothing
    Private WithEvents _moveDownButton As SimpleButton = Nothing
    Private WithEvents MemorialsBindingSource As BindingSource

    Private notesColumnHeader As String = "Related"
    ''' <summary>
    ''' Index 8 is the SortOrder cell. Text holds the document number, and sub-items 1 to 8 are
    ''' instrument type, document date, record date, consideration, notes, signature, running favor
    ''' and sort order, in the order LoadMemorials(Integer) adds them.
    ''' </summary>
    Protected sortedColIndex As Integer = 8
#End Region

    Public Event MemorialSelected As EventHandler(Of TorrensMemorialEventArgs) Implements ITorrensMemorialsControl.MemorialSelected
    Public Event DocumentSelected As EventHandler(Of TorrensEventArgs(Of Integer)) Implements ITorrensMemorialsControl.DocumentSelected

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property InitialFocusControl As Control Implements AutoTorrensModule.ITorrensControl.InitialFocusControl
        Get
            Return _activeControl
        End Get
        Set(value As Control)
            _activeControl = value
        End Set
    End Property

    Public Property CanAddMemorials As Boolean Implements AutoTorrensModule.ITorrensMemorialsControl.CanAddMemorials
        Get
            Return _allowAddMemorials
        End Get
        Set(value As Boolean)
            _allowAddMemorials = value
        End Set
    End Property
    Public Property CanEditMemorials As Boolean Implements AutoTorrensModule.ITorrensMemorialsControl.CanEditMemorials
        Get
            Return _allowEditMemorials
        End Get
        Set(value As Boolean)
            _allowEditMemorials = value
        End Set
    End Property
    Public Property CanDeleteMemorials As Boolean Implements AutoTorrensModule.ITorrensMemorialsControl.CanDeleteMemorials
        Get
            Return _allowDeleteMemorials
        End Get
        Set(value As Boolean)
            _allowDeleteMemorials = value
        End Set
    End Property

    Public ReadOnly Property Memorials As System.Collections.Generic.IEnumerable(Of Domain.ITorrensMemorial) Implements ITorrensMemorialsControl.Memorials
        Get
            Return _memorials
        End Get
    End Property

    ''' <summary>
    ''' Nothing keeps the current list and only redraws it. Any other argument must really be a
    ''' List(Of ITorrensMemorial), because DirectCast fails on other enumerables. The list is sorted
    ''' in place before binding, so the binding source and the ListView both follow SortOrder.
    ''' </summary>
    Public Sub LoadMemorials(memorials As IEnumerable(Of ITorrensMemorial)) Implements ITorrensMemorialsControl.LoadMemorials
        If memorials IsNot Nothing Then
            _memorials = DirectCast(memorials, List(Of ITorrensMemorial))
            SortMemorials()

        End If
        ' Clearing DataSource first makes the BindingSource rebind even when the same list
        ' instance is assigned again.
        MemorialsBindingSource.DataSource = Nothing
        MemorialsBindingSource.DataSource = _memorials
        LoadMemorials(0)
        ' Column 5 shows Notes, and its header text comes from repository options instead of the
        ' designer.
        _listView.Columns(5).Text = Repository.Options.GetNotesColumnName()

    End Sub

    Public Overridable Sub RebindMemorials() Implements ITorrensMemorialsControl.RebindMemorials
        LoadMemorials(0)
    End Sub

    ''' <summary>
    ''' Rebuilds every row from _memorials in list order and tags each row with its memorial, so
    ''' handlers can read the memorial back from the selection. An index of 0 selects the first row;
    ''' any other index only scrolls to that row without selecting it. An empty list just clears the
    ''' view.
    ''' </summary>
    Private Sub LoadMemorials(selectedIndex As Integer)
        Dim item As ListViewItem = Nothing
        Dim selectedItem As ListViewItem = Nothing
        _listView.Items.Clear()
        If _memorials.Count > 0 Then
            For Each memorial In _memorials
                item = New ListViewItem()
                With item
                    .Text = memorial.DocumentNumber
                    .SubItems.Add(memorial.InstrumentType)
                    .SubItems.Add(memorial.DocumentDateText)
                    .SubItems.Add(memorial.RecordDateText)
                    .SubItems.Add(memorial.ConsiderationText)
                    .SubItems.Add(memorial.Notes)
                    .SubItems.Add(memorial.Signature)
                    .SubItems.Add(memorial.RunningFavor)
                    .SubItems.Add(memorial.SortOrder)
                    .Tag = memorial
                End With

                _listView.Items.Add(item)

                ' After Add, item.Index is the row's position, so the nth memorial matches
                ' selectedIndex n.
                If (item.Index = selectedIndex) Then
                    selectedItem = item
                End If

            Next
            If _listView.Items.Count > 0 AndAlso selectedIndex = 0 Then
                _listView.Items(0).Selected = True
            Else
                selectedItem.EnsureVisible()
            End If
        End If
    End Sub


#Region " Public Controller Methods "
    ''' <summary>
    ''' A memorial with Id 0 is matched by TemporaryId: a match replaces that list entry, and no
    ''' match appends it with the next sort order. A memorial with a nonzero Id is not written into
    ''' the list here; the view is only rebound. The shared list itself is returned.
    ''' </summary>
    Public Function SaveMemorial(memorial As ITorrensMemorial) As System.Collections.Generic.IEnumerable(Of Domain.ITorrensMemorial) Implements ITorrensMemorialsControl.SaveMemorial
        ' Detect if we are saving a new memorial or editing an existing memorial
        If memorial.Id = 0 Then
            ' Find existing memorial using the Memorial temporary guid identifier
            Dim existingIndex As Integer = _memorials.FindIndex(Function(m) m.TemporaryId = memorial.TemporaryId)
            If (existingIndex > -1) Then
                _memorials(existingIndex) = memorial
            Else
                ' With sort orders 1, 2 and 3 in the list, the new memorial gets 4.
                memorial.SortOrder = AssignSortOrder()
                _memorials.Add(memorial)
            End If
        End If

        ' Bind new List of memorials
        RebindMemorials()
        Return _memorials
    End Function

    ''' <summary>
    ''' Returns one more than the highest SortOrder, or 1 for an empty list. Gaps are not filled, so
    ''' orders 1 and 5 give 6.
    ''' </summary>
    Function AssignSortOrder() As Integer Implements ITorrensMemorialsControl.AssignSortOrder
        If _memorials.Count > 0 Then
            Return _memorials.Max(Function(m) m.SortOrder) + 1
        Else
            Return 1
        End If
    End Function
#End Region

    ''' <summary>
    ''' Saves the column widths that LoadListViewSettings restores on Load.
    ''' </summary>
    Public Sub Closing() Implements ITorrensMemorialsControl.Closing
        SaveListViewSettings()
    End Sub

    ''' <summary>
    ''' The move buttons follow edit permission because reordering rewrites SortOrder values. All
    ''' five buttons must have been attached before this runs.
    ''' </summary>
    Protected Sub SetSecurity()
        _addMemorialButton.Enabled = CanAddMemorials
        _editButton.Enabled = CanEditMemorials
        _deleteButton.Enabled = CanDeleteMemorials
        _moveDownButton.Enabled = CanEditMemorials
        _moveUpButton.Enabled = CanEditMemorials
    End Sub

    ''' <summary>
    ''' Sends the interface call to the protected method, so subclasses can call SetSecurity
    ''' directly.
    ''' </summary>
    Private Sub ITorrensMemorialsControl_SetSecurity() Implements ITorrensMemorialsControl.SetSecurity
        SetSecurity()
    End Sub


    ''' <summary>
    ''' Outside design mode only, so the designer never reads repository options or the current
    ''' user.
    ''' </summary>
    Private Sub ATorrensMemorialsControl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Not DesignMode Then
            LoadListViewSettings()
        End If
    End Sub

#Region "Protected methods for binding design-time created UI items to code."
    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="source">BindingSource</param>
    Protected Sub AttachBinding(source As BindingSource)
        ' The binding source creates a concrete TorrensMemorial for new rows, because the list's
        ' element type is an interface.
        AddHandler source.AddingNew, AddressOf MemorialsBindingSource_AddingNew
        MemorialsBindingSource = source
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="listView">ListView</param>
    Protected Sub AttachListView(listView As ListView)
        AddHandler listView.SelectedIndexChanged, AddressOf listView_SelectedIndexChanged
        AddHandler listView.DoubleClick, AddressOf listView_DoubleClick
        _listView = listView
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="navigationText">ButtonEdit</param>
    Protected Sub AttachSelectedMemorialText(navigationText As ButtonEdit)
        AddHandler navigationText.ButtonClick, AddressOf MemorialNavigationClick
        _navigationText = navigationText
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="addButton">Button</param>
    Protected Sub AttachAddButton(addButton As SimpleButton)
        ' The enabled state is taken from CanAddMemorials now, so that flag must be set before
        ' attaching; edit and delete work the same way.
        AddHandler addButton.Click, AddressOf AddMemorial
        addButton.Enabled = CanAddMemorials
        _addMemorialButton = addButton
    End Sub


    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="editButton">Button</param>
    Protected Sub AttachEditButton(editButton As SimpleButton)
        AddHandler editButton.Click, AddressOf EditMemorial
        editButton.Enabled = CanEditMemorials
        _editButton = editButton
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="deleteButton">Button</param>
    Protected Sub AttachDeleteButton(deleteButton As SimpleButton)
        AddHandler deleteButton.Click, AddressOf DeleteMemorial
        deleteButton.Enabled = CanDeleteMemorials
        _deleteButton = deleteButton
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="btnMoveUp">Button</param>
    Protected Sub AttachMoveupButton(btnMoveUp As SimpleButton)
        ' The move buttons get no enabled state when attached; only SetSecurity sets it.
        AddHandler btnMoveUp.Click, AddressOf btnMoveUp_Click
        _moveUpButton = btnMoveUp
    End Sub

    ''' <summary>
    ''' Protected methods for binding design-time created UI items to code.
    ''' </summary>
    ''' <param name="btnMoveDown">Button</param>
    Protected Sub AttachMoveDownButton(btnMoveDown As SimpleButton)
        AddHandler btnMoveDown.Click, AddressOf btnMoveDown_Click
        _moveDownButton = btnMoveDown
    End Sub

#End Region

#Region " Memorial instance creators, selectors, and interaction methods"

    ''' <summary>
    ''' Finds the selected memorial by Id if it is saved, otherwise by TemporaryId, and leaves it
    ''' alone if it has neither. Only the first selected row is deleted. Every memorial ranked after
    ''' it then moves up by one, so the orders stay unbroken: removing order 2 from 1, 2, 3, 4
    ''' leaves 1, 2, 3.
    ''' </summary>
    Protected Sub DeleteMemorial(sender As Object, e As EventArgs)
        If _listView.SelectedItems.Count > 0 Then
            Dim memorial = DirectCast(_listView.SelectedItems(0).Tag, ITorrensMemorial)
            If memorial IsNot Nothing Then
                Dim existingIndex As Integer = -1
                If memorial.Id > 0 Then
                    existingIndex = _memorials.FindIndex(Function(m) m.Id = memorial.Id)
                ElseIf memorial.TemporaryId <> Guid.Empty Then
                    existingIndex = _memorials.FindIndex(Function(m) m.TemporaryId = memorial.TemporaryId)
                End If

                If (existingIndex > -1) Then
                    Dim removeSortOrder As Integer = _memorials(existingIndex).SortOrder
                    _memorials.RemoveAt(existingIndex)

                    ' * reorder memorials *
                    For Each memos In _memorials
                        If memos.SortOrder > removeSortOrder Then
                            memos.SortOrder -= 1
                        End If
                    Next

                    ' Rebind Memorials
                    RebindMemorials()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is not changed here; the MemorialSelected listener is expected to send the result
    ''' back through SaveMemorial.
    ''' </summary>
    Protected Sub AddMemorial(sender As Object, e As System.EventArgs)
        FireSelectedMemorialEvent(ChangeType.Add)
    End Sub

    Protected Sub EditMemorial(sender As Object, e As System.EventArgs)
        FireSelectedMemorialEvent(ChangeType.Edit)
    End Sub

    ''' <summary>
    ''' The Prev and Next buttons are told apart by their Tag text, and the selection moves by one
    ''' row. Any other tag selects row 0. UpdateMemorialsCount enables each button only when the
    ''' neighbouring row it needs exists.
    ''' </summary>
    Private Sub MemorialNavigationClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        If _listView.SelectedItems.Count > 0 Then
            Dim currentIndex As Integer = _listView.SelectedItems(0).Index
            Dim newIndex As Integer = 0
            If e.Button.Tag = "Prev" Then
                newIndex = currentIndex - 1
            ElseIf e.Button.Tag = "Next" Then
                newIndex = currentIndex + 1
            End If
            _listView.SelectedItems.Clear()
            _listView.Items(newIndex).Selected = True
            _listView.Items(newIndex).EnsureVisible()

        End If
    End Sub

    ''' <summary>
    ''' Raises the memorial's DocumentId, not its own Id, and passes on the ListView as sender.
    ''' </summary>
    Protected Sub listView_DoubleClick(sender As Object, e As EventArgs)
        If _listView.SelectedItems.Count > 0 Then
            Dim memorial = DirectCast(_listView.SelectedItems(0).Tag, ITorrensMemorial)
            RaiseEvent DocumentSelected(sender, New TorrensEventArgs(Of Integer)(memorial.DocumentId))
        End If
    End Sub

    Protected Sub listView_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateMemorialsCount()
    End Sub

    ''' <summary>
    ''' Edit with no row selected raises the event with a Nothing memorial. The document numbers of
    ''' every row go with the event.
    ''' </summary>
    Private Sub FireSelectedMemorialEvent(type As ChangeType)
        Dim tm As ITorrensMemorial = Nothing
        Select Case type
            Case ChangeType.Add
                ' Add a new memorial to the repository
                tm = New TorrensMemorial()
            Case ChangeType.Edit
                ' Retrieve the current memorial (edit)
                If _listView.SelectedItems.Count > 0 Then
                    tm = DirectCast(_listView.SelectedItems(0).Tag, ITorrensMemorial)
                End If
            Case Else
                tm = New TorrensMemorial()
        End Select
        RaiseEvent MemorialSelected(Me, New TorrensMemorialEventArgs(tm, GetCurrentDocumentNumbers()))
    End Sub

    ''' <summary>
    ''' Reads each row's Text, which is the document number, in display order.
    ''' </summary>
    Protected Function GetCurrentDocumentNumbers() As List(Of String)
        Dim documentNumbers As New List(Of String)
        For Each item In _listView.Items
            documentNumbers.Add(DirectCast(item, ListViewItem).Text)
        Next
        Return documentNumbers
    End Function

    ''' <summary>
    ''' Buttons(0) is previous and Buttons(1) is next. Selecting the third of five rows shows "3 /
    ''' 5" with both buttons enabled, and the first row disables button 0. Two selected rows show "2
    ''' selected (5 total)" with both buttons disabled.
    ''' </summary>
    Protected Sub UpdateMemorialsCount()
        Dim documentCount As Integer = _listView.Items.Count
        Dim selectedCount As Integer = _listView.SelectedItems.Count
        Dim selectedIndex As Integer = 0

        If selectedCount = 1 Then
            selectedIndex = _listView.SelectedItems(0).Index + 1
            _navigationText.Properties.Buttons(0).Enabled = selectedIndex > 1
            _navigationText.Properties.Buttons(1).Enabled = selectedIndex < documentCount
        Else
            _navigationText.Properties.Buttons(0).Enabled = False
            _navigationText.Properties.Buttons(1).Enabled = False
        End If

        If selectedCount = 0 Then
            _navigationText.Text = documentCount & " memorials"
        ElseIf selectedCount = 1 Then
            _navigationText.Text = selectedIndex & " / " & documentCount
        Else
            _navigationText.Text = selectedCount & " selected (" & documentCount & " total)"
        End If

    End Sub

    Protected Sub MemorialsBindingSource_AddingNew(sender As Object, e As AddingNewEventArgs)
        e.NewObject = New TorrensMemorial()
    End Sub

#End Region

#Region "Move Up and Down"


    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs)
        MoveMemorials("UP")
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs)
        MoveMemorials("DOWN")
    End Sub

    ''' <summary>
    ''' Swaps SortOrder values between the selected memorial, matched by TemporaryId, and the row
    ''' next to it. Both sort cells are updated in place and the ListView is re-sorted instead of
    ''' reloaded. The order of _memorials is unchanged; only the SortOrder values of the shared
    ''' objects change. For example, if the selected memorial is in row 2 with order 3, UP gives it
    ''' 2 and raises row 1's memorial from 2 to 3.
    ''' </summary>
    Private Sub MoveMemorials(type As String)
        If _listView IsNot Nothing AndAlso _listView.SelectedItems.Count > 0 Then

            Dim selectedMemo As ITorrensMemorial = DirectCast(_listView.SelectedItems(0).Tag, ITorrensMemorial)
            Dim previousIndex As Integer = 0
            Dim nextIndex As Integer = 1

            ' previousIndex holds the last row before the match. nextIndex starts at 1 and rises
            ' with each row that does not match, so at matching row i it equals i + 1.
            For itemIndex As Int32 = 0 To _listView.Items.Count - 1
                Dim savedSortOrder As Integer = selectedMemo.SortOrder
                Dim memo = DirectCast(_listView.Items(itemIndex).Tag, ITorrensMemorial)
                ' *** Find the item in the listView at is related to the selected memorial 
                ' *** This is needed to update the SortOrder values for both items in the listView(not reload the listview) 
                If memo.TemporaryId = selectedMemo.TemporaryId Then
                    If type = "UP" Then
                        ' UP
                        memo.SortOrder = savedSortOrder - 1
                        _listView.Items(itemIndex).SubItems(sortedColIndex).Text = memo.SortOrder
                        Dim previousMemorial = DirectCast(_listView.Items(previousIndex).Tag, ITorrensMemorial)
                        previousMemorial.SortOrder += 1
                        _listView.Items(previousIndex).SubItems(sortedColIndex).Text = previousMemorial.SortOrder

                    ElseIf type = "DOWN" AndAlso nextIndex < _listView.Items.Count Then
                        ' DOWN
                        memo.SortOrder += 1
                        _listView.Items(itemIndex).SubItems(sortedColIndex).Text = memo.SortOrder

                        Dim nextMemorial = DirectCast(_listView.Items(nextIndex).Tag, ITorrensMemorial)
                        nextMemorial.SortOrder -= 1
                        _listView.Items(nextIndex).SubItems(sortedColIndex).Text = nextMemorial.SortOrder

                    End If
                    ' Re-orders the rows using the ListView's own sorting setup.
                    _listView.Sort()
                    _listView.Items(itemIndex).EnsureVisible()

                Else
                    ' Save current index and increment previous and next index
                    previousIndex = itemIndex
                    nextIndex += 1
                End If


            Next

        End If
    End Sub

    ''' <summary>
    ''' Sorts in place by SortOrder, lowest first. List.Sort is not stable, so memorials with equal
    ''' orders may swap places.
    ''' </summary>
    Private Sub SortMemorials()
        _memorials.Sort(AddressOf CompareSortOrders)
    End Sub
    ''' <summary>
    ''' Standard three-way compare of SortOrder: 1 if left is greater, -1 if smaller, 0 if equal.
    ''' </summary>
    Private Function CompareSortOrders(leftMemorial As Domain.ITorrensMemorial, rightMemorial As Domain.ITorrensMemorial) As Integer
        If leftMemorial.SortOrder > rightMemorial.SortOrder Then
            Return 1
        ElseIf leftMemorial.SortOrder < rightMemorial.SortOrder Then
            Return -1
        Else
            Return 0
        End If
    End Function

#End Region
    

    ''' <summary>
    ''' Listview settings storage
    ''' </summary>
    Protected Sub LoadListViewSettings()
        ' The stored value is the DataTable XML written by SaveListViewSettings, one Index and
        ' Width row per column, and each row sets that column's width. Layout is suspended while
        ' the widths change.
        If Not IsDesignerHosted AndAlso _listView IsNot Nothing Then
            _listView.SuspendLayout()
            Dim opt = Repository.Options.GetListViewSettings(EventManager.CurrentUser.UserID)
            If opt IsNot Nothing AndAlso Not String.IsNullOrEmpty(opt.Value) Then
                Using rdr = New System.IO.StringReader(opt.Value)
                    Dim dt = New DataTable()
                    dt.ReadXml(rdr)
                    Dim colIndex As Integer = 0
                    For Each row As DataRow In dt.Rows
                        ' Appending "" turns a DBNull cell into an empty string, so Val returns 0
                        ' instead of failing.
                        colIndex = Val(row("Index") & "")
                        _listView.Columns(colIndex).Width = Val(row("Width") & "")
                    Next
                End Using
            End If
            _listView.ResumeLayout()
        End If
    End Sub


    ''' <summary>
    ''' Save all ListView Column Widths
    ''' </summary>
    Protected Sub SaveListViewSettings()
        ' Writes one Index and Width row per column and saves the XML with its schema, so ReadXml
        ' in LoadListViewSettings can rebuild the typed table without setting it up first.
        ' Settings are kept under the current user's id.
        If (_listView IsNot Nothing) Then
            Dim dt As DataTable = New DataTable()
            Dim row As DataRow = Nothing
            dt.TableName = "LV_TorrensLegals"
            dt.Columns.Add("Index", GetType(Int32))
            dt.Columns.Add("Width", GetType(Int32))

            For Each col As ColumnHeader In _listView.Columns
                ' Create the column width settings and load into datatable
                row = dt.NewRow()
                row("Index") = col.Index
                row("Width") = col.Width
                dt.Rows.Add(row)
            Next

            ' save the datatable to the Repository
            Using w = New System.IO.StringWriter()
                dt.WriteXml(w, XmlWriteMode.WriteSchema)
                Repository.Options.ChangeListViewSettingsForUser(EventManager.CurrentUser.UserID, w.ToString())
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Always throws, so every subclass must override Refresh and must not call the base method.
    ''' </summary>
    Public Overrides Sub Refresh()
        Throw New TorrensApplicationException("Method Refresh must be Overridden by it's Sub Class")
    End Sub
End Class
