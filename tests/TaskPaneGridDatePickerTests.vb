Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Xml.Linq
Imports AutoTorrensModule.Model.Data
Imports DevExpress.XtraGrid.Views.Grid
Imports Telerik.WinControls.UI

''' <summary>
''' The task pane's views and links, the grid layout keeping of AGridControl and the date
''' picker helper of ANonStandardControls. Controls need a display: run under xvfb-run -a.
''' </summary>
Public Class TaskPaneGridDatePickerTests

    Private Shared ReadOnly ViewTitles As String() = {
        "Today's Certificates", "Yesterday's Certificates", "This Week's Certificates",
        "Last Week's Certificates", "This Month's Certificates", "Last Month's Certificates"}

    ' The designer's Friend WithEvents fields are backed by Friend properties of the same name.
    Private Shared Function Designed(Of T)(pane As TorrensTaskControl, name As String) As T
        ' The property is fetched by name through reflection. A misspelt name makes GetProperty
        ' return Nothing, and the GetValue call then throws.
        Return CType(GetType(TorrensTaskControl).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pane), T)
    End Function

    Private Shared Sub ClickLink(link As LinkLabel)
        ' OnLinkClicked is protected. Invoking it with the first link raises LinkClicked as a
        ' user's click would, without a visible window.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    <Fact>
    Public Sub LoadTorrensTaskViews_ListsTheSixViewsOnceEvenWhenCalledAgain()
        Using pane As New TorrensTaskControl()
            ' The second call checks that loading again does not add nodes a second time: exactly
            ' six titles must remain.
            pane.LoadTorrensTaskViews()
            pane.LoadTorrensTaskViews()

            Dim tree As TreeView = Designed(Of TreeView)(pane, "TorrensGridSelectorTreeView")
            Assert.Equal(ViewTitles, tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAView_RaisesSearchTorrensWithThatViewsFirstAndLastDayAndTitle()
        ' A week that starts on Monday, so a week start other than Sunday is exercised.
        Dim culture As CultureInfo = CType(CultureInfo.InvariantCulture.Clone(), CultureInfo)
        culture.DateTimeFormat.FirstDayOfWeek = DayOfWeek.Monday
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The thread culture is replaced for the whole test. The Finally block puts the saved one
        ' back even if an assertion fails.
        Thread.CurrentThread.CurrentCulture = culture
        Try
            Dim today As Date = Date.Today
            Dim weekStart As Date = today
            While weekStart.DayOfWeek <> DayOfWeek.Monday
                weekStart = weekStart.AddDays(-1)
            End While
            Dim monthStart As New Date(today.Year, today.Month, 1)
            ' Each tuple holds from, to and title. Month ends are the day before the next month's
            ' first day: in March, this month runs to March 31 and last month runs from February 1
            ' to February 28 or 29. The titles are compared as written, placeholders included.
            Dim expected = {
                (today, today, "Today's Certificates [{0}]"),
                (today.AddDays(-1), today.AddDays(-1), "Yesterday's Certificates [{0}]"),
                (weekStart, weekStart.AddDays(6), "This Week's Certificates [{0} to {1}]"),
                (weekStart.AddDays(-7), weekStart.AddDays(-1), "Last Week's Certificates [{0} to {1}]"),
                (monthStart, monthStart.AddMonths(1).AddDays(-1), "This Month's Certificates [{0} to {1}]"),
                (monthStart.AddMonths(-1), monthStart.AddDays(-1), "Last Month's Certificates [{0} to {1}]")}

            Using pane As New TorrensTaskControl()
                Dim raised As New List(Of TorrensSearchCriteria)()
                AddHandler pane.SearchTorrens, Sub(criteria) raised.Add(criteria)
                pane.LoadTorrensTaskViews()
                Dim tree As TreeView = Designed(Of TreeView)(pane, "TorrensGridSelectorTreeView")
                ' Reading Handle creates the native tree, so setting SelectedNode goes through it
                ' and raises the tree's selection event.
                Dim handle As IntPtr = tree.Handle

                For index As Integer = 0 To expected.Length - 1
                    ' Clearing the selection makes each node selection a change, and clearing
                    ' raised leaves only that selection's event for Assert.Single.
                    tree.SelectedNode = Nothing
                    raised.Clear()
                    tree.SelectedNode = tree.Nodes(index)

                    ' Assert.Single fails if the selection raised SearchTorrens zero times or more
                    ' than once.
                    Dim criteria As TorrensSearchCriteria = Assert.Single(raised)
                    Assert.Equal(New Date?(expected(index).Item1), criteria.DateFrom)
                    Assert.Equal(New Date?(expected(index).Item2), criteria.DateTo)
                    Assert.Equal(expected(index).Item3, criteria.SearchTitle)
                Next
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub TheLinks_RaiseAddNewAndOpenSearch_AndCanAddNewFalseDisablesTheAddLink()
        Using pane As New TorrensTaskControl()
            Dim addedNew As Integer = 0
            Dim openedSearch As Integer = 0
            AddHandler pane.AddNewTorrens, Sub(sender, e) addedNew += 1
            AddHandler pane.OpenSearch, Sub() openedSearch += 1
            Dim lnkAdd As LinkLabel = Designed(Of LinkLabel)(pane, "lnkAdd")

            ' Each link is clicked in turn, and both counters are checked, so a link raising the
            ' other link's event would also fail.
            ClickLink(lnkAdd)
            Assert.Equal(1, addedNew)
            Assert.Equal(0, openedSearch)

            ClickLink(Designed(Of LinkLabel)(pane, "SearchTorrensLinkLabel"))
            Assert.Equal(1, addedNew)
            Assert.Equal(1, openedSearch)

            ' Setting CanAddNew to False is expected to disable the add link itself.
            pane.CanAddNew = False
            Assert.False(lnkAdd.Enabled)
        End Using
    End Sub

    Private Shared Function NewGrid() As GridView
        ' The grid gets four visible columns, A to D, added in that order.
        Dim grid As New GridView()
        For Each field As String In {"A", "B", "C", "D"}
            grid.Columns.AddField(field).Visible = True
        Next
        Return grid
    End Function

    Private Shared Function VisibleOrder(grid As GridView) As String()
        ' Returns the field names of the visible columns sorted by VisibleIndex, the order the
        ' user sees.
        Return grid.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).
            Select(Function(c) c.FieldName).ToArray()
    End Function

    <Fact>
    Public Sub RestoreGridLayout_BringsBackASavedLayoutWithoutFilters_AndStoresItAsItNowStands()
        Dim userGrid As GridView = NewGrid()
        ' Moving C to index 0 gives C, A, B, D, and hiding D leaves C, A, B. Width, sort order and
        ' filter are also set so that each can be checked after the restore.
        userGrid.Columns("C").VisibleIndex = 0
        userGrid.Columns("D").Visible = False
        userGrid.Columns("A").Width = 200
        userGrid.Columns("B").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        userGrid.Columns("C").FilterText = "[C] = 'x'"
        Dim saving As New AGridControl()
        saving.AttachGrid(userGrid)
        Dim savedLayouts As New List(Of String)()
        AddHandler saving.StoreGridView, Sub(layout) savedLayouts.Add(layout)
        ' Saving raises StoreGridView once with the layout text, which is then restored into a
        ' second, fresh grid.
        saving.SaveGridViewSettings()
        Dim saved As String = Assert.Single(savedLayouts)

        Dim grid As GridView = NewGrid()
        Dim restoring As New AGridControl()
        restoring.AttachGrid(grid)
        Dim storedLayouts As New List(Of String)()
        AddHandler restoring.StoreGridView, Sub(layout) storedLayouts.Add(layout)
        restoring.RestoreGridLayout(saved)

        Assert.Equal({"C", "A", "B"}, VisibleOrder(grid))
        Assert.False(grid.Columns("D").Visible)
        Assert.Equal(200, grid.Columns("A").Width)
        Assert.Equal(DevExpress.Data.ColumnSortOrder.Descending, grid.Columns("B").SortOrder)
        ' Columns, width and sort order come back, but every column's filter is cleared.
        Assert.All(grid.Columns, Sub(c) Assert.Equal(String.Empty, c.FilterText))

        ' The stored layout is the restored one: same columns, but no filter any more.
        Dim stored As XElement = XDocument.Parse(Assert.Single(storedLayouts)).Root
        ' In the stored XML, hidden columns carry a negative VisibleIndex and are left out. The
        ' others are sorted by index.
        Assert.Equal({"C", "A", "B"}, stored.Elements("Column").Where(Function(c) CInt(c.Attribute("VisibleIndex")) >= 0).
            OrderBy(Function(c) CInt(c.Attribute("VisibleIndex"))).Select(Function(c) CStr(c.Attribute("FieldName"))).ToArray())
        Assert.All(stored.Elements("Column"), Sub(c) Assert.Equal(String.Empty, CStr(c.Attribute("FilterText"))))
    End Sub

    <Fact>
    Public Sub LoadGridLayout_OfAnEmptyLayout_LeavesTheGridUnchanged()
        Dim grid As GridView = NewGrid()
        grid.Columns("B").VisibleIndex = 0
        grid.Columns("A").FilterText = "[A] > 1"
        Dim control As New AGridControl()
        control.AttachGrid(grid)

        ' An empty layout string leaves the grid untouched: the order stays B, A, C, D and A keeps
        ' its filter.
        control.LoadGridLayout(String.Empty)

        Assert.Equal({"B", "A", "C", "D"}, VisibleOrder(grid))
        Assert.Equal("[A] > 1", grid.Columns("A").FilterText)
    End Sub

    ''' <summary>
    ''' A host form's base, as the module expects: it inherits the date picker helper.
    ''' </summary>
    Private Class HostControls
        Inherits ANonStandardControls

        Public Sub OpenCalendar(picker As RadDateTimePicker)
            ' Calls the inherited helper the way a host form would, with the form as sender and
            ' the picker wrapped in the event arguments.
            setTodayOnDatePicker(Me, New TorrensEventArgs(Of RadDateTimePicker)(picker))
        End Sub
    End Class

    Private Shared Function Calendar(picker As RadDateTimePicker) As RadCalendar
        ' The picker's calendar lives in its current popup behaviour, whose FocusedDate the
        ' assertions read.
        Return CType(picker.DateTimePickerElement.GetCurrentBehavior(), RadDateTimePickerCalendar).Calendar
    End Function

    <Fact>
    Public Sub SetTodayOnDatePicker_FocusesTodayWithNoDate_ThePickedDateOtherwise_AndIgnoresNoPicker()
        Dim host As New HostControls()
        Dim picked As New Date(2001, 2, 3)

        Using noDate As New RadDateTimePicker()
            ' A Value left behind while the text is cleared must not be used.
            noDate.Value = picked
            ' The text is cleared while Value still holds the picked date.
            noDate.Text = String.Empty
            ' The calendar is focused on the picked date first, so the assertion shows that the
            ' helper moved it to today.
            Calendar(noDate).FocusedDate = picked
            host.OpenCalendar(noDate)
            Assert.Equal(Date.Today, Calendar(noDate).FocusedDate.Date)
        End Using

        Using withDate As New RadDateTimePicker()
            withDate.Value = picked
            host.OpenCalendar(withDate)
            Assert.Equal(picked, Calendar(withDate).FocusedDate)
        End Using

        ' The test passes only if a Nothing picker makes the helper return without throwing.
        host.OpenCalendar(Nothing)
    End Sub

End Class
