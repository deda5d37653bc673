' Lists fixed date-range views of certificates in a tree and turns user actions into events for
' the hosting form. LoadTorrensTaskViews fills the tree with tagged nodes. Selecting a node makes
' LoadSelectedCertificatesView build a TorrensSearchCriteria from the node's Tag and raise
' SearchTorrens. The add and search links raise AddNewTorrens and OpenSearch, and CanAddNew keeps
' the add link's enabled state matched to its stored flag.
Imports AutoTorrensModule.Model.Data

Public Class TorrensTaskControl

    Private Sub lnkAdd_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAdd.LinkClicked
        RaiseEvent AddNewTorrens(Me, New EventArgs)
    End Sub

    Private Sub lnkPrintBlank_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrintBlank.LinkClicked

    End Sub
    Private Sub TorrensGridSelectorTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TorrensGridSelectorTreeView.AfterSelect
        LoadSelectedCertificatesView()
    End Sub

    ''' <summary>
    ''' Does nothing when no node is selected. The Tag strings matched here must equal those set in
    ''' LoadTorrensTaskViews; an unmatched Tag leaves the criteria at its defaults, yet
    ''' SearchTorrens is still raised.
    ''' </summary>
    Private Sub LoadSelectedCertificatesView()

        If Not TorrensGridSelectorTreeView.SelectedNode Is Nothing Then
            Dim criteria As New TorrensSearchCriteria
            Select Case CStr(TorrensGridSelectorTreeView.SelectedNode.Tag)
                Case "Today"
                    criteria.DateFrom = Today
                    criteria.DateTo = Today
                    criteria.SearchTitle = "Today's Certificates [{0}]"
                Case "Yesterday"
                    criteria.DateFrom = Today.AddDays(-1)
                    criteria.DateTo = Today.AddDays(-1)
                    criteria.SearchTitle = "Yesterday's Certificates [{0}]"
                Case "ThisWeek"
                    criteria.DateFrom = Today.GetBeginningOfWeek
                    criteria.DateTo = Today.GetEndOfWeek
                    criteria.SearchTitle = "This Week's Certificates [{0} to {1}]"
                Case "ThisMonth"
                    criteria.DateFrom = Today.GetBeginningOfMonth
                    criteria.DateTo = Today.GetEndOfMonth
                    criteria.SearchTitle = "This Month's Certificates [{0} to {1}]"
                Case "LastWeek"
                    ' Stepping back seven days before taking week bounds always lands in the
                    ' previous week, whatever today's weekday; a Wednesday becomes last Wednesday,
                    ' whose week bounds are last week's.
                    criteria.DateFrom = Today.AddDays(-7).GetBeginningOfWeek
                    criteria.DateTo = Today.AddDays(-7).GetEndOfWeek
                    criteria.SearchTitle = "Last Week's Certificates [{0} to {1}]"
                Case "LastMonth"
                    ' AddMonths clamps the day when the previous month is shorter, so the 31st
                    ' becomes that month's last day and still falls inside the previous month
                    ' before the month bounds are taken.
                    criteria.DateFrom = Today.AddMonths(-1).GetBeginningOfMonth
                    criteria.DateTo = Today.AddMonths(-1).GetEndOfMonth
                    criteria.SearchTitle = "Last Month's Certificates [{0} to {1}]"
            End Select

            ' The host decides how the criteria and the title format are used.
            RaiseEvent SearchTorrens(criteria)
        End If

    End Sub
    Private Sub SearchTorrensLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SearchTorrensLinkLabel.LinkClicked
        RaiseEvent OpenSearch()
    End Sub

    Public Event AddNewTorrens As EventHandler
    Public Event SearchTorrens(ByVal criteria As TorrensSearchCriteria)
    Public Event OpenSearch()

    Private _canAddNew As Boolean

    ''' <summary>
    ''' The setter also enables or disables lnkAdd so the link always matches the flag, while the
    ''' getter reads only the flag.
    ''' </summary>
    Public Property CanAddNew() As Boolean
        Get
            Return _canAddNew
        End Get
        Set(ByVal value As Boolean)
            lnkAdd.Enabled = value
            _canAddNew = value
        End Set
    End Property
    ''' <summary>
    ''' Clears before adding, so repeated calls rebuild the list rather than duplicating nodes.
    ''' BeginUpdate and EndUpdate hold off redraws until every node is added, and the add order is
    ''' the display order.
    ''' </summary>
    Public Sub LoadTorrensTaskViews()

        TorrensGridSelectorTreeView.BeginUpdate()
        TorrensGridSelectorTreeView.Nodes.Clear()

        Dim node As New TreeNode("Today's Certificates")
        node.Tag = "Today"
        TorrensGridSelectorTreeView.Nodes.Add(node)


        node = New TreeNode("Yesterday's Certificates")
        node.Tag = "Yesterday"
        TorrensGridSelectorTreeView.Nodes.Add(node)

        node = New TreeNode("This Week's Certificates")
        node.Tag = "ThisWeek"
        TorrensGridSelectorTreeView.Nodes.Add(node)

        node = New TreeNode("Last Week's Certificates")
        node.Tag = "LastWeek"
        TorrensGridSelectorTreeView.Nodes.Add(node)

        node = New TreeNode("This Month's Certificates")
        node.Tag = "ThisMonth"
        TorrensGridSelectorTreeView.Nodes.Add(node)

        node = New TreeNode("Last Month's Certificates")
        node.Tag = "LastMonth"
        TorrensGridSelectorTreeView.Nodes.Add(node)


        TorrensGridSelectorTreeView.EndUpdate()

    End Sub


End Class
