Imports AutoTorrensModule.Domain.TypeDefinition

Public Class CertificateControlTests
    Implements IDisposable

    Private _form As New Form

    Public Sub New()
        TestDatabase.EnsureCreated()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

    Private Function NewMemorial(sortOrder As Integer, number As String, Optional documentId As Integer = 0) As TorrensMemorial
        Return New TorrensMemorial With {.SortOrder = sortOrder, .DocumentNumber = number, .DocumentId = documentId}
    End Function

    ''' <summary>
    ''' A shown memorials list holding three memorials stored out of order.
    ''' </summary>
    Private Function ShowMemorials() As TorrensMemorialsControl
        Dim control As New TorrensMemorialsControl
        _form.Controls.Add(control)
        _form.Show()
        control.LoadMemorials(New List(Of ITorrensMemorial) From {NewMemorial(3, "C", 30), NewMemorial(1, "A", 10), NewMemorial(2, "B", 20)})
        Return control
    End Function

    Private Function RowTexts(control As TorrensMemorialsControl) As String
        Return String.Join(",", control.lvwMemorials.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & i.SubItems(8).Text))
    End Function

    <Fact>
    Public Sub ControlHandlerGivesTheControlOfTheApplicationType()
        TestDatabase.SetOption("TorrensControlType", "0")
        Assert.IsType(Of TorrensCertificateControl)(ControlHandler.GetTorrensControl())
        TestDatabase.SetOption("TorrensControlType", "1")
        Assert.IsType(Of TorrensCertificateControl)(ControlHandler.GetTorrensControl())
        TestDatabase.SetOption("TorrensControlType", "2")
        Assert.IsType(Of TorrensCertificateControl_SolroTra_MN)(ControlHandler.GetTorrensControl())
        TestDatabase.SetOption("TorrensControlType", "9")
        Assert.Throws(Of ApplicationException)(Sub() ControlHandler.GetTorrensControl())
        TestDatabase.SetOption("TorrensControlType", "0")
    End Sub

    <Fact>
    Public Sub CertificateControlShowsTheCertificateAndSavesTheTypedNumber()
        Dim control As New TorrensCertificateControl
        _form.Controls.Add(control)
        _form.Show()
        Dim certificate As New TorrensCertificate
        certificate.AddMemorial(NewMemorial(1, "A"))
        control.LoadCertificate(certificate)
        Assert.Equal("<- auto ->", control.txtNumber.Text)
        Assert.Same(certificate.Memorials, control.MemorialsControl.Memorials)
        Assert.Same(control.txtNumber, control.InitialFocusControl)

        control.txtNumber.Text = "TYPED-" & Guid.NewGuid().ToString("N")
        Dim criteria = control.SaveCertificate(TorrensSaveType.Process)
        Assert.True(criteria.WasSuccessfullySaved)
        Assert.Equal(control.txtNumber.Text, certificate.Number)
        Assert.True(certificate.IsNumberAssigned)
        Assert.Equal("Active", control.lblStatus.Text)
        Assert.Single(Repository.Memorials.GetMemorials(certificate.Id))
    End Sub

    <Fact>
    Public Sub MemorialsAreShownSortedWithTheFirstSelected()
        Dim control = ShowMemorials()
        Assert.Equal("A1,B2,C3", RowTexts(control))
        Assert.True(control.lvwMemorials.Items(0).Selected)
        Assert.Equal("1 / 3", control.txtNavigation.Text)
        Assert.False(control.txtNavigation.Properties.Buttons(0).Enabled)
        Assert.True(control.txtNavigation.Properties.Buttons(1).Enabled)

        control.txtNavigation.PerformClick(control.txtNavigation.Properties.Buttons(1))
        Assert.Equal("2 / 3", control.txtNavigation.Text)
        Assert.True(control.txtNavigation.Properties.Buttons(0).Enabled)
    End Sub

    <Fact>
    Public Sub AddEditAndDoubleClickRaiseTheirEvents()
        Dim control = ShowMemorials()
        Dim selected As TorrensMemorialEventArgs = Nothing
        Dim document As Integer = 0
        AddHandler control.MemorialSelected, Sub(s, e) selected = e
        AddHandler control.DocumentSelected, Sub(s, e) document = e.Value

        control.btnAdd.PerformClick()
        Assert.Equal(0, selected.Memorial.Id)
        Assert.Equal({"A", "B", "C"}, selected.UsedDocumentNumber)
        Dim added = DirectCast(selected.Memorial, TorrensMemorial)
        added.DocumentNumber = "D"
        control.SaveMemorial(added)
        Assert.Equal("A1,B2,C3,D4", RowTexts(control))
        Dim again As TorrensMemorial = added
        again.DocumentNumber = "E"
        Assert.Equal(4, control.SaveMemorial(again).Count)
        Assert.Equal("A1,B2,C3,E4", RowTexts(control))

        control.btnEdit.PerformClick()
        Assert.Equal("A", selected.Memorial.DocumentNumber)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control.lvwMemorials, {EventArgs.Empty})
        Assert.Equal(10, document)
    End Sub

    <Fact>
    Public Sub DeleteClosesTheGapInSortOrders()
        Dim control = ShowMemorials()
        control.btnDelete.PerformClick()
        Assert.Equal("B1,C2", RowTexts(control))
        Assert.Equal({1, 2}, control.Memorials.Select(Function(m) m.SortOrder))
    End Sub

    <Fact>
    Public Sub MovingSwapsSortOrdersAndRows()
        Dim control = ShowMemorials()
        control.btnMoveDown.PerformClick()
        Assert.Equal("B1,A2,C3", RowTexts(control))
        control.lvwMemorials.Items(2).Selected = True
        control.lvwMemorials.Items(1).Selected = False
        control.btnMoveUp.PerformClick()
        Assert.Equal("B1,C2,A3", RowTexts(control))
    End Sub

    <Fact>
    Public Sub PermissionsDriveTheButtons()
        Dim control = ShowMemorials()
        control.CanAddMemorials = False
        control.CanEditMemorials = False
        DirectCast(control, ITorrensMemorialsControl).SetSecurity()
        Assert.False(control.btnAdd.Enabled)
        Assert.False(control.btnEdit.Enabled)
        Assert.False(control.btnMoveUp.Enabled)
        Assert.False(control.btnMoveDown.Enabled)
        Assert.True(control.btnDelete.Enabled)
    End Sub

End Class
