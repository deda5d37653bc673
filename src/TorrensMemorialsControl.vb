''' <summary>
''' The memorials list of a certificate: the list view, navigation box and buttons that
''' ATorrensMemorialsControl works through.
''' </summary>
Public Class TorrensMemorialsControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lvwMemorials.ListViewItemSorter = New SortOrderComparer(sortedColIndex)
        AttachBinding(bsMemorials)
        AttachListView(lvwMemorials)
        AttachSelectedMemorialText(txtNavigation)
        AttachAddButton(btnAdd)
        AttachEditButton(btnEdit)
        AttachDeleteButton(btnDelete)
        AttachMoveupButton(btnMoveUp)
        AttachMoveDownButton(btnMoveDown)
        InitialFocusControl = lvwMemorials
    End Sub

    ''' <summary>
    ''' Shows the memorials again as the list now stands.
    ''' </summary>
    Public Overrides Sub Refresh()
        If Memorials IsNot Nothing Then RebindMemorials()
    End Sub

    ''' <summary>
    ''' Orders the rows ascending by the number in the sort order column.
    ''' </summary>
    Private Class SortOrderComparer
        Implements IComparer

        Private _column As Integer

        Public Sub New(ByVal column As Integer)
            _column = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return Val(CType(x, ListViewItem).SubItems(_column).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(_column).Text))
        End Function
    End Class

End Class
