Imports AutoTorrensModule.Domain.TypeDefinition

Public Class CertificateControlTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh form, since xUnit builds a new class instance per test; Dispose
    ''' closes it and, with it, any control the test added.
    ''' </summary>
    Private _form As New Form

    Public Sub New()
        ' Runs before every test, so each test can rely on the seeded test database being present.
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
        ' Sort orders 3, 1, 2 are passed in that order, with document ids 30, 10 and 20, so the
        ' tests can see that rows come out sorted and which DocumentId belongs to a row.
        control.LoadMemorials(New List(Of ITorrensMemorial) From {NewMemorial(3, "C", 30), NewMemorial(1, "A", 10), NewMemorial(2, "B", 20)})
        Return control
    End Function

    Private Function RowTexts(control As TorrensMemorialsControl) As String
        ' Joins each row's text with its ninth sub-item; the tests expect that sub-item to hold
        ' the sort order, so "A1,B2,C3" means A is first with sort order 1.
        Return String.Join(",", control.lvwMemorials.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & i.SubItems(8).Text))
    End Function

    <Fact>
    Public Sub ControlHandlerGivesTheControlOfTheApplicationType()
        ' Values 0 and 1 both give TorrensCertificateControl, 2 gives the SolroTra variant, and 9
        ' throws. The option is reset to 0 at the end because the database is shared by the run.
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
        ' With this format and a next number of 5, the tag's width of 4 pads the counter, so the
        ' number expected later is "CTL-0005".
        TestDatabase.SetOption("TorrensNumberFormatting", "CTL-[inc:4]")
        TestDatabase.SetOption("NextTorrensNumber", "5")
        Dim control As New TorrensCertificateControl
        _form.Controls.Add(control)
        _form.Show()
        Dim previous As New TorrensCertificate
        previous.AddMemorial(NewMemorial(1, "P"))
        control.LoadCertificate(previous)
        Dim certificate As New TorrensCertificate
        certificate.AddMemorial(NewMemorial(1, "A"))
        ' Loading another certificate, or the same one again, leaves each memorial list as it was.
        control.LoadCertificate(certificate)
        control.LoadCertificate(certificate)
        ' The earlier certificate still holds only its own memorial, so loading a new certificate
        ' does not move memorials between lists.
        Assert.Single(previous.Memorials)
        Assert.Equal("<- auto ->", control.txtNumber.Text)
        ' The memorials control must show the certificate's own list instance, not a copy.
        Assert.Same(certificate.Memorials, control.MemorialsControl.Memorials)

        ' A GUID keeps the typed number unique across the shared run, because a number that is
        ' already taken makes a Process save fail.
        Dim typed = "TYPED-" & Guid.NewGuid().ToString("N")
        control.txtNumber.Text = typed
        Dim criteria = control.SaveCertificate(TorrensSaveType.Process)
        Assert.True(criteria.WasSuccessfullySaved)
        Assert.Equal(typed, certificate.Number)
        Assert.True(certificate.IsNumberAssigned)
        Assert.Equal("Active", control.lblStatus.Text)
        Assert.Single(Repository.Memorials.GetMemorials(certificate.Id))

        ' The "<- auto ->" placeholder is no typed number: the number comes from the options.
        Dim untyped As New TorrensCertificate
        control.LoadCertificate(untyped)
        control.SaveCertificate(TorrensSaveType.Process)
        ' The certificate shows the placeholder text, and the save must not treat it as a typed
        ' number.
        Assert.Equal("CTL-0005", untyped.Number)
    End Sub

    <Fact>
    Public Sub MemorialsAreShownSortedWithTheFirstSelected()
        Dim control = ShowMemorials()
        Assert.Equal("A1,B2,C3", RowTexts(control))
        Assert.True(control.lvwMemorials.Items(0).Selected)
        Assert.Equal("1 / 3", control.txtNavigation.Text)
        ' On the first row, the previous button (index 0) is disabled and the next button (index
        ' 1) is enabled.
        Assert.False(control.txtNavigation.Properties.Buttons(0).Enabled)
        Assert.True(control.txtNavigation.Properties.Buttons(1).Enabled)

        control.txtNavigation.PerformClick(control.txtNavigation.Properties.Buttons(1))
        Assert.Equal("2 / 3", control.txtNavigation.Text)
        Assert.True(control.txtNavigation.Properties.Buttons(0).Enabled)

        ' Nothing rebinds the list shown before.
        control.LoadMemorials(Nothing)
        ' Passing Nothing keeps the rows that were already shown.
        Assert.Equal("A1,B2,C3", RowTexts(control))
    End Sub

    <Fact>
    Public Sub ColumnWidthsAreKeptForTheSignedInUser()
        Dim control = ShowMemorials()
        ' The width is stored by Closing and restored when a new control is shown for the same
        ' user.
        control.lvwMemorials.Columns(2).Width = 123
        control.Closing()
        Assert.Equal(123, ShowMemorials().lvwMemorials.Columns(2).Width)
    End Sub

    <Fact>
    Public Sub AddEditAndDoubleClickRaiseTheirEvents()
        Dim control = ShowMemorials()
        Dim selected As TorrensMemorialEventArgs = Nothing
        Dim document As Integer = 0
        AddHandler control.MemorialSelected, Sub(s, e) selected = e
        AddHandler control.DocumentSelected, Sub(s, e) document = e.Value

        control.btnAdd.PerformClick()
        ' Add raises MemorialSelected with an unsaved memorial (Id 0) and the document numbers
        ' already in the list.
        Assert.Equal(0, selected.Memorial.Id)
        Assert.Equal({"A", "B", "C"}, selected.UsedDocumentNumber)
        Dim added = DirectCast(selected.Memorial, TorrensMemorial)
        added.DocumentNumber = "D"
        ' A memorial new to the list is appended with the next sort order, 4.
        control.SaveMemorial(added)
        Assert.Equal("A1,B2,C3,D4", RowTexts(control))
        ' This is the same object as before, so the save replaces its row instead of adding one;
        ' the count stays 4.
        Dim again As TorrensMemorial = added
        again.DocumentNumber = "E"
        Assert.Equal(4, control.SaveMemorial(again).Count)
        Assert.Equal("A1,B2,C3,E4", RowTexts(control))

        control.btnEdit.PerformClick()
        Assert.Equal("A", selected.Memorial.DocumentNumber)
        ' OnDoubleClick is protected, so reflection raises it. The selected row is A, whose
        ' DocumentId is 10.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control.lvwMemorials, {EventArgs.Empty})
        Assert.Equal(10, document)
    End Sub

    <Fact>
    Public Sub DeleteClosesTheGapInSortOrders()
        Dim control = ShowMemorials()
        control.btnDelete.PerformClick()
        ' Deleting the selected first row renumbers the rest from 1, so there is no gap.
        Assert.Equal("B1,C2", RowTexts(control))
        Assert.Equal({1, 2}, control.Memorials.Select(Function(m) m.SortOrder))
    End Sub

    <Fact>
    Public Sub MovingSwapsSortOrdersAndRows()
        Dim control = ShowMemorials()
        control.btnMoveDown.PerformClick()
        Assert.Equal("B1,A2,C3", RowTexts(control))
        ' After the move the selection is at index 1; it is switched to C so that Move Up swaps C
        ' with A.
        control.lvwMemorials.Items(2).Selected = True
        control.lvwMemorials.Items(1).Selected = False
        control.btnMoveUp.PerformClick()
        Assert.Equal("B1,C2,A3", RowTexts(control))
    End Sub

    <Fact>
    Public Sub PermissionsDriveTheButtons()
        Dim control = ShowMemorials()
        control.CanEditMemorials = False
        ' SetSecurity is called through the interface. With CanEditMemorials off, Edit and both
        ' move buttons are disabled, while Add and Delete stay enabled.
        DirectCast(control, ITorrensMemorialsControl).SetSecurity()
        Assert.True(control.btnAdd.Enabled)
        Assert.False(control.btnEdit.Enabled)
        Assert.False(control.btnMoveUp.Enabled)
        Assert.False(control.btnMoveDown.Enabled)
        Assert.True(control.btnDelete.Enabled)
    End Sub

End Class
