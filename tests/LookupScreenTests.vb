Imports AutoTorrensModule.DataAccess
Imports AutoTorrensModule.Domain.TypeDefinition

Public Class LookupScreenTests
    Implements IDisposable

    Private _form As New Form

    Public Sub New()
        TestDatabase.EnsureCreated()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

    Private Function Show(Of T As Control)(control As T) As T
        _form.Controls.Add(control)
        _form.Show()
        Return control
    End Function

    Private Function NewConsiderationType(name As String, isActive As Boolean) As Integer
        Dim entry = Repository.Validation.GetSingleValidation(ValidationType.Consideration, 0, False)
        entry.Name = name
        entry.IsActive = isActive
        Return Repository.Validation.CreateValidatorEntry(entry)
    End Function

    <Fact>
    Public Sub LookupEditorListsAddsEditsAndDisables()
        Dim disabledId = NewConsiderationType("Disabled " & Guid.NewGuid().ToString("N"), False)
        Dim editor = Show(New TorrensLookupEditorControl)
        Dim raised As New List(Of String)
        AddHandler editor.AddValidator, Sub(s, e) raised.Add("add " & e.ValidatorId)
        AddHandler editor.EditValidator, Sub(s, e) raised.Add("edit " & e.ValidatorId)
        AddHandler editor.DisableValidator, Sub(s, e) raised.Add("disable " & e.ValidatorId & " " & e.Type.ToString())

        editor.LoadLookupValue(ValidationType.Consideration)
        ' Each list item's Tag holds the validator id. Single fails if the new entry is missing or
        ' listed twice. An inactive entry is expected to show image 1 in gray.
        Dim disabledItem = editor.lvwLookupValues.Items.Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = disabledId)
        Assert.Equal(1, disabledItem.ImageIndex)
        Assert.Equal(System.Drawing.Color.Gray, disabledItem.ForeColor)

        editor.LoadLookupValue(ValidationType.Certificate)
        ' Certificate type 1 is expected to be the "Certificate of Title" row from the schema
        ' script. Being active, it shows image 0.
        Dim used = editor.lvwLookupValues.Items.Cast(Of ListViewItem).Single(Function(i) CInt(i.Tag) = 1)
        Assert.Equal("Certificate of Title", used.Text)
        Assert.Equal(0, used.ImageIndex)

        ' Nothing is selected yet, so Add reports id 0. Selecting the used row then makes Edit and
        ' Disable report id 1.
        editor.btnAdd.PerformClick()
        used.Selected = True
        editor.btnEdit.PerformClick()
        ' Certificate type 1 is used by a stored certificate, so Disable asks nothing.
        editor.btnDisable.PerformClick()
        ' The handlers append in firing order, so this checks which events fired, in what order,
        ' and with which ids and type.
        Assert.Equal({"add 0", "edit 1", "disable 1 Certificate"}, raised)
        Assert.False(Repository.Validation.GetSingleValidation(ValidationType.Certificate, 1, False).IsActive)
        Dim restored = Repository.Validation.GetSingleValidation(ValidationType.Certificate, 1, False)
        restored.IsActive = True
        Repository.Validation.ChangeValidatorEntry(restored)
    End Sub

    <Fact>
    Public Sub SingleLookupCreatesChangesAndRefusesABlankName()
        Dim entry = Show(New TorrensSingleLookupControl)
        Dim errors As ValidationErrorEventArgs = Nothing
        Dim successes As Integer = 0
        AddHandler entry.InvalidEntryError, Sub(s, e) errors = e
        AddHandler entry.SuccessfulEntry, Sub(s, e) successes += 1

        ' Id 0 loads a new, empty entry, whose active box starts checked.
        entry.LoadValidator(0, ValidationType.Consideration)
        Assert.True(entry.chkIsActive.Checked)
        ' A blank name raises InvalidEntryError with one critical message and does not raise
        ' SuccessfulEntry. That is why successes is still 1 after the next save.
        entry.SaveValidator()
        Assert.Equal({"Name cannot be blank."}, errors.Criticals)
        Dim name = "Gift " & Guid.NewGuid().ToString("N")
        entry.txtName.Text = name
        entry.SaveValidator()
        Assert.Equal(1, successes)
        ' SaveValidator returns nothing here, so the new row is found again by its unique name.
        Dim created = Repository.Validation.GetValidationList(ValidationType.Consideration, False).Single(Function(v) v.Name = name)

        ' Loading the new id makes the next save change that row rather than create another one.
        ' After this save, successes reaches 2.
        entry.LoadValidator(created.Value, ValidationType.Consideration)
        entry.txtName.Text = name & " changed"
        entry.chkIsActive.Checked = False
        entry.SaveValidator()
        Dim changed = Repository.Validation.GetSingleValidation(ValidationType.Consideration, created.Value, False)
        Assert.Equal(name & " changed", changed.Name)
        Assert.False(changed.IsActive)
        Assert.Equal(2, successes)
    End Sub

    <Fact>
    Public Sub AdvancedLookupPicksTheReportDefinition()
        Dim report As New Report(0, "Deed Report " & Guid.NewGuid().ToString("N")) With {.IsActive = True}
        ' CreateValidatorEntry returns the new report's id, which is then looked for among the
        ' combo's options.
        Dim reportId = Repository.Validation.CreateValidatorEntry(report)
        Dim entry As New TorrensSingleLookupControlAdvanced
        ' The validator is loaded before the control is shown. Certificate type 2 is expected to
        ' start with report definition 1 selected.
        entry.LoadValidator(2, ValidationType.Certificate)
        Show(entry)
        Dim combo = entry.cboOptions
        Assert.Equal(1, DirectCast(combo.SelectedItem, IValidator).Value)
        Assert.Contains(combo.Items.Cast(Of IValidator), Function(v) v.Value = reportId)

        combo.SelectedItem = combo.Items.Cast(Of IValidator).Single(Function(v) v.Value = reportId)
        entry.SaveValidator()
        ' Saving with the new report selected stores its id as certificate type 2's report
        ' definition. ReportSqlProvider reads that id back from the database.
        Assert.Equal(reportId, New ReportSqlProvider().RetrieveReport(2))

        Dim blank As New TorrensSingleLookupControlAdvanced
        Dim errors As ValidationErrorEventArgs = Nothing
        AddHandler blank.InvalidEntryError, Sub(s, e) errors = e
        blank.LoadValidator(0, ValidationType.Certificate)
        blank.SaveValidator()
        ' A new entry with neither a name nor a report yields both messages, name first.
        Assert.Equal({"Name cannot be blank.", "Report type cannot be blank"}, errors.Criticals)
    End Sub

    <Fact>
    Public Sub ReportProviderReadsAndStoresTheReportDefinition()
        Dim provider As New ReportSqlProvider
        ' Certificate type 1 starts with report definition 1. The test stores 7, reads it back,
        ' then stores 1 again so the shared database ends as it began.
        Assert.Equal(1, provider.RetrieveReport(1))
        Dim type = DirectCast(Repository.Validation.GetSingleValidation(ValidationType.Certificate, 1, False), CertificateType)
        type.ReportDefinitionId = 7
        provider.StoreReportDefinition(type)
        Assert.Equal(7, provider.RetrieveReport(1))
        type.ReportDefinitionId = 1
        provider.StoreReportDefinition(type)
    End Sub

End Class
