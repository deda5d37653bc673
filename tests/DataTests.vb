Imports AutoTorrensModule.Domain.TypeDefinition

''' <summary>
''' Saving and finding certificates, documents, lookup values and options through Repository, as
''' the program does. The in-memory providers are shared by the run, so every test uses its own
''' certificates.
''' </summary>
Public Class DataTests

    Public Sub New()
        ' Runs before every test; the providers and seeded data are shared, so tests must not rely
        ' on counts of certificates.
        TestDatabase.EnsureCreated()
    End Sub

    Private Function Save(certificate As TorrensCertificate, type As TorrensSaveType) As CertificateStorageCriteria
        Return Repository.Torrens.Save(New CertificateStorageCriteria(certificate, type))
    End Function

#Region "Saving certificates"

    <Fact>
    Public Sub ProcessStoresTheCertificateNumbersItAndLogsIt()
        ' Formatting "[inc:5]" with next number 7 gives "TC-00007". The next Process save is
        ' expected to get "TC-00008", so using a number advances the counter.
        TestDatabase.SetOption("TorrensNumberFormatting", "TC-[inc:5]")
        TestDatabase.SetOption("NextTorrensNumber", "7")
        Dim certificate As New TorrensCertificate
        Dim memorial As New TorrensMemorial With {.DocumentNumber = "DOC-1003"}
        certificate.AddMemorial(memorial)
        ' Saving marks the transfer flagged TransferredFromIsCancelled as cancelled and records
        ' the saving certificate's Id as CancelledByCertificateId.
        Dim cancelled As New TorrensTransfer(2, "Brown", "Green", "Green", #3/2/2024#, False) With {.TransferredFromIsCancelled = True}
        certificate.AddTransfer(New TorrensTransfer(1, "Smith", "Jones", "Jones", #3/1/2024#, True))
        certificate.AddTransfer(cancelled)

        Assert.True(Save(certificate, TorrensSaveType.Process).WasSuccessfullySaved)
        Assert.Equal(TorrensStatusType.Active, certificate.Status)
        Assert.Equal("TC-00007", certificate.Number)
        ' Assert.Same: a lookup by number returns the very instance that was saved, not a copy.
        Assert.Same(certificate, Repository.Torrens.GetSingle("TC-00007"))
        Assert.Same(memorial, Repository.Memorials.GetMemorials(certificate.Id).Single())
        Assert.NotEqual(0, memorial.Id)
        Assert.Equal({False, True}, Repository.Transfers.GetAllTransfers(certificate.Id).Select(Function(t) t.IsCancelled))
        Assert.Equal(certificate.Id, cancelled.CancelledByCertificateId)
        Assert.Contains("Created: Torrens certificate TC-00007 was created.", TestDatabase.LogEntries(certificate.Id))

        Dim nextCertificate As New TorrensCertificate
        Save(nextCertificate, TorrensSaveType.Process)
        Assert.Equal("TC-00008", nextCertificate.Number)
    End Sub

    <Fact>
    Public Sub ProcessWithATakenNumberFailsAndRemovesTheNumber()
        ' This number is expected to be taken already. The save fails, clears the number and
        ' leaves it unassigned.
        Dim certificate As New TorrensCertificate With {.Number = "RT123409R"}
        Assert.False(Save(certificate, TorrensSaveType.Process).WasSuccessfullySaved)
        Assert.Equal(String.Empty, certificate.Number)
        Assert.False(certificate.IsNumberAssigned)
    End Sub

    <Fact>
    Public Sub EditStoresAgainWithoutANumberAndLogs()
        Dim certificate As New TorrensCertificate
        ' An Edit save stores the certificate without numbering it. Each of the two Edit saves
        ' adds one "Modified:" log entry, and the status stays Suspended.
        Save(certificate, TorrensSaveType.Edit)
        Dim id As Integer = certificate.Id
        certificate.CertificateTypeId = 2
        Assert.True(Save(certificate, TorrensSaveType.Edit).WasSuccessfullySaved)
        Assert.Equal(id, certificate.Id)
        Assert.Equal(2, Repository.Torrens.GetSingle(id).CertificateTypeId)
        Assert.False(certificate.IsNumberAssigned)
        Assert.Equal(TorrensStatusType.Suspended, certificate.Status)
        Assert.Equal(2, TestDatabase.LogEntries(id).Where(Function(e) e.StartsWith("Modified:")).Count())
    End Sub

    <Fact>
    Public Sub ProcessTakesTheTypedNumberElseTheRecordedDocumentNumberElseTheFormattedNumber()
        Dim typed As New TorrensCertificate With {.Number = "HAND-9", .RecordedDocumentId = 102}
        Dim fromDocument As New TorrensCertificate With {.RecordedDocumentId = 101}
        Dim withoutDocument As New TorrensCertificate
        ' With this option on, a typed number wins, then the recorded document's number (document
        ' 101 is "DOC-1001"), then the formatted number. The Finally block turns the option off
        ' again for the other tests.
        TestDatabase.SetOption("TorrensNumberFromDocument", "True")
        Try
            Assert.True(Save(typed, TorrensSaveType.Process).WasSuccessfullySaved)
            Save(fromDocument, TorrensSaveType.Process)
            Assert.True(Save(withoutDocument, TorrensSaveType.Process).WasSuccessfullySaved)
        Finally
            TestDatabase.SetOption("TorrensNumberFromDocument", "False")
        End Try
        Assert.True(typed.IsNumberAssigned)
        Assert.Same(typed, Repository.Torrens.GetSingle("HAND-9"))
        Assert.Equal("DOC-1001", fromDocument.Number)
        Assert.True(withoutDocument.IsNumberAssigned)
    End Sub

    <Fact>
    Public Sub AFailingMemorialSaveFailsTheSaveAndLogsTheError()
        Dim certificate As New TorrensCertificate
        ' A Nothing memorial makes the memorial save throw a NullReferenceException, which the
        ' save turns into a critical message and an error row in EventLog.
        certificate.Memorials.Add(Nothing)
        Dim errors As Integer = TestDatabase.ErrorCount()

        Dim criteria = Save(certificate, TorrensSaveType.Process)
        certificate.Memorials.Clear()

        Assert.False(criteria.WasSuccessfullySaved)
        Assert.Equal({"Saving memorials for this certificate has failed, memorials may have to reentered."}, criteria.CriticalMessages)
        Assert.False(certificate.IsNumberAssigned)
        Assert.Equal(errors + 1, TestDatabase.ErrorCount())
        ' Rows with ItemType 1 are the error rows; the newest one is titled with the exception's
        ' type name.
        Assert.Equal("NullReferenceException", TestDatabase.Query("SELECT Title FROM EventLog WHERE ItemType = 1 ORDER BY EventLogID DESC").First())
    End Sub

    <Fact>
    Public Sub DocumentsAreFoundInTheDatabaseAndARecordingIsLogged()
        Dim document = Repository.Documents.GetDocument(101)
        Assert.Equal("DOC-1001", document.Number)
        Assert.Equal("Warranty Deed", document.InstrumentType)
        Assert.Equal(1500.5D, document.Consideration.Value)
        Assert.Equal(103, Repository.Documents.GetDocument("DOC-1003").Id)
        ' An unknown document id returns a document whose Id is 0, not Nothing.
        Assert.Equal(0, Repository.Documents.GetDocument(999).Id)

        Dim certificate As New TorrensCertificate With {.RecordedDocumentId = 102}
        Save(certificate, TorrensSaveType.RecordDocument)
        ' A RecordDocument save logs the number of the recorded document, here 102, "DOC-1002".
        Assert.Contains("Recording Attached: Torrens certificate was recorded as Document DOC-1002", TestDatabase.LogEntries(certificate.Id))
    End Sub

#End Region

#Region "Finding certificates"

    <Fact>
    Public Sub CertificatesAreFoundWithTheirMemorialsAndTransfers()
        Dim certificate As New TorrensCertificate With {.Number = "FIND-8", .CertificateDate = #5/5/2001#}
        certificate.AddMemorial(New TorrensMemorial With {.DocumentNumber = "DOC-1001"})
        certificate.AddTransfer(New TorrensTransfer(1, "Smith", "Jones", "Jones", #5/5/2001#, False))
        Save(certificate, TorrensSaveType.Process)
        Dim id As Integer = certificate.Id

        Assert.Contains(certificate, Repository.Torrens.GetAll())
        ' Looking the certificate up twice must still give one memorial and one transfer, so
        ' repeated reads do not add duplicates.
        For i = 1 To 2
            Dim found = Repository.Torrens.GetSingle(id)
            Assert.Single(found.Memorials)
            Assert.Single(found.Transfers)
        Next
        Assert.Same(certificate, Repository.Torrens.GetSingle("FIND-8"))
        ' The date range 5/1 to 5/10/2001 around the certificate date must match this certificate
        ' alone.
        Assert.Same(certificate, Repository.Torrens.GetAllFiltered(New Filter(#5/1/2001#, #5/10/2001#, TorrensFilterType.Day, "")).Single())
        ' A missing bound leaves that side of the range open.
        Assert.Contains(certificate, Repository.Torrens.GetAllFiltered(New Filter(#5/1/2001#, Nothing, TorrensFilterType.Week, "")))
        Assert.Contains(certificate, Repository.Torrens.GetAllFiltered(New Filter(Nothing, #5/10/2001#, TorrensFilterType.Week, "")))
        Assert.Equal("Open ended", New TorrensFilterEventArgs(TorrensFilterType.Week, "Open ended").Parameters.HeaderText)
        ' This Filter overload looks the certificate up by its Id given as text.
        Assert.Same(certificate, Repository.Torrens.GetAllFiltered(New Filter(id.ToString(), TorrensFilterType.Day, "")).Single())
        Assert.Same(certificate, New SelectedTorrensEventArgs(id, "FIND-8").TorrensCertificate)
    End Sub

#End Region

#Region "Lookup values and options"

    <Fact>
    Public Sub LookupValuesAreListedCreatedChangedDisabledAndDeleted()
        Dim validation = Repository.Validation
        ' Id 0 gives a blank Consideration entry; CreateValidatorEntry stores it and returns its
        ' new Id.
        Dim entry = validation.GetSingleValidation(ValidationType.Consideration, 0, False)
        entry.Name = "Gift"
        Dim id As Integer = validation.CreateValidatorEntry(entry)
        Assert.Contains("Gift", validation.GetValidationList(ValidationType.Consideration, True).Select(Function(v) v.Name))

        entry = validation.GetSingleValidation(ValidationType.Consideration, id, False)
        entry.Name = "Gift Deed"
        entry.IsActive = False
        validation.ChangeValidatorEntry(entry)
        ' The True argument lists only active entries, so the deactivated entry drops out.
        ' ValidateConsiderationType still finds it until ShouldDelete is set and the change is
        ' saved.
        Assert.DoesNotContain(id, validation.GetValidationList(ValidationType.Consideration, True).Select(Function(v) v.Value))
        Assert.Equal("Gift Deed", validation.ValidateConsiderationType(id).Name)
        Assert.False(validation.IsValidationUsed(entry))
        entry.ShouldDelete = True
        validation.ChangeValidatorEntry(entry)
        Assert.Null(validation.ValidateConsiderationType(id))

        ' The seeded certificates have certificate type 1, which prints with report 1.
        Assert.True(validation.IsValidationUsed(validation.ValidateCertificateType(1)))
        Assert.True(validation.IsValidationUsed(validation.GetSingleValidation(ValidationType.Report, 1, True)))
        Assert.Equal(1, validation.GetCertificateTypeDefault())
        Assert.Equal("Minneapolis", validation.FindZipCodeInformation("55401").City)
        Assert.Null(validation.FindZipCodeInformation("00000"))
    End Sub

    <Fact>
    Public Sub SeveralDefaultCertificateTypesGiveNoDefault()
        ' When every certificate type is marked default, no default is returned (0). The Finally
        ' block restores type 1 as the only default.
        TestDatabase.Execute("UPDATE CertificateTypes SET IsDefault = 1")
        Try
            Assert.Equal(0, Repository.Validation.GetCertificateTypeDefault())
        Finally
            TestDatabase.Execute("UPDATE CertificateTypes SET IsDefault = 0 WHERE CertificateTypeID <> 1")
        End Try
    End Sub

    <Fact>
    Public Sub ReportsAndStatesChangeWithoutReadingShouldDelete()
        Dim report = Repository.Validation.GetSingleValidation(ValidationType.Report, 1, True)
        Assert.True(report.IsActive)
        report.Name = "Title Certificate"
        Repository.Validation.ChangeValidatorEntry(report)
        Assert.Equal("Title Certificate", Repository.Validation.GetSingleValidation(ValidationType.Report, 1, False).Name)

        ' A State built with Id 0 is created and gets a new Id; changing its code then needs no
        ' ShouldDelete flag.
        Dim id As Integer = Repository.Validation.CreateValidatorEntry(New State(0, "MN", "Minnesota", "", 22))
        Dim state = Repository.Validation.ValidateState(id)
        state.Code = 27
        Repository.Validation.ChangeValidatorEntry(state)
        Assert.Equal(27, Repository.Validation.ValidateState(id).Code)
    End Sub

    <Fact>
    Public Sub TagWidthIsReadAfterTheColon()
        ' The width 6 is read after the colon, so "1234" is padded to "001234" and replaces the
        ' whole "[mil0:6]" tag.
        Assert.Equal("T-001234", New TorrensFormattedNumberGenerator().ReplaceTag("T-[mil0:6]", "[mil0]", "1234"))
    End Sub

    <Fact>
    Public Sub OptionsGiveTheControlTypeAndListViewSettingsPerUser()
        Assert.Equal("Related", Repository.Options.GetNotesColumnName())
        Assert.Null(Repository.Options.GetListViewSettings(70))
        ' Settings are kept per user id: the second call overwrites the first, and user 71 has
        ' none.
        Repository.Options.ChangeListViewSettingsForUser(70, "first")
        Repository.Options.ChangeListViewSettingsForUser(70, "second")
        Assert.Equal("second", Repository.Options.GetListViewSettings(70).Value)
        Assert.Null(Repository.Options.GetListViewSettings(71))
    End Sub

#End Region

End Class
