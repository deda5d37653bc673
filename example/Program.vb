' A short example that does the host program's part: it prepares the database, signs a user in
' and shows the module's screens on one form. It is not part of the module.
Imports System.Data.Common
Imports System.IO
Imports AutoTorrensModule.Model.Data

Module Program

    <STAThread()>
    Sub Main()
        ' PrepareDatabase comes first because the form built on the last line of Main already
        ' reads certificate 1 and the certificate lookup values through the repository.
        PrepareDatabase()
        ' Sign-in is the host's job; this example signs in one fixed user.
        EventManager.CurrentUser = New User(1, "Example Clerk", True, "Recorder")
        ' Visual styles take effect only for windows created after this call, so it must precede
        ' Run; Run then blocks until the form closes.
        Application.EnableVisualStyles()
        Application.Run(New ExampleForm())
    End Sub

    ''' <summary>
    ''' On first start applies the module's schema to the database the settings name and enters a
    ''' few documents (the host's own records); later starts reuse the file.
    ''' </summary>
    Private Sub PrepareDatabase()
        ' Only the file's presence is checked, so deleting AutoTorrens.db is what makes the next
        ' start apply the schema and sample rows again.
        If File.Exists("AutoTorrens.db") Then Return
        ' Uses the same provider and connection string settings as the module's data helper, so
        ' the schema lands in the database that the repository later reads.
        Using connection As DbConnection = DbProviderFactories.GetFactory(AutoTorrensModule.My.MySettings.Default.DatabaseProvider).CreateConnection()
            connection.ConnectionString = AutoTorrensModule.My.MySettings.Default.ConnectionString
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                ' The script is found in the program's folder, not the working directory. The
                ' sample inserts are appended to its text so that one command runs everything,
                ' which needs the script to end with a terminated statement. Each document is
                ' linked to one instrument with a book and page; for example, document 2 goes to
                ' instrument 2 on book 12, page 56.
                command.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoTorrens.sql")) &
                    "INSERT INTO Instruments (InstrumentID, Name) VALUES (1, 'Mortgage'), (2, 'Warranty Deed');" &
                    "INSERT INTO Documents (DocID, DocNumber, RecordDateTime, DocumentDate, Consideration, VolCert) VALUES " &
                    "(1, 'D-1001', '2024-03-01 10:00:00', '2024-02-27 00:00:00', 150000, ''), " &
                    "(2, 'D-1002', '2024-04-12 09:30:00', '2024-04-10 00:00:00', 89000, ''), " &
                    "(3, 'D-1003', '2024-05-20 14:15:00', '2024-05-18 00:00:00', 240000, '');" &
                    "INSERT INTO DocInstruments (DocID, InstrumentID, Book, Page) VALUES (1, 1, '12', '34'), (2, 2, '12', '56'), (3, 1, '13', '02');"
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module

''' <summary>
''' The host's screen: the task pane, the certificate control with save buttons, and the lookup editor.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' WithEvents is what wires the Handles clauses below (AddNewTorrens, SearchTorrens and
    ''' OpenSearch) to this pane.
    ''' </summary>
    Private WithEvents _tasks As New TorrensTaskControl With {.Dock = DockStyle.Left}
    Private WithEvents _lookups As New TorrensLookupEditorControl With {.Dock = DockStyle.Right}
    ''' <summary>
    ''' Declared with no instance. Its MemorialSelected and DocumentSelected handlers attach only
    ''' when the constructor assigns the certificate control's memorials control to it.
    ''' </summary>
    Private WithEvents _memorials As ITorrensMemorialsControl
    ''' <summary>
    ''' Field initializers run before the constructor body, so this control already exists when New
    ''' docks it and reads its MemorialsControl.
    ''' </summary>
    Private _certificateControl As ITorrensCertificateControl = ControlHandler.GetTorrensControl()
    Private _status As New Label With {.Dock = DockStyle.Bottom, .Height = 40}

    Public Sub New()
        Text = "Auto Torrens example"
        Size = New Size(1280, 480)
        ' The interface is cast to Control so that it can be docked and added; an implementation
        ' that is not a Control throws InvalidCastException here.
        Dim certificateView = DirectCast(_certificateControl, Control)
        certificateView.Dock = DockStyle.Fill
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        ' Each button runs its lambda on Click. The two save buttons differ only in the save type
        ' passed to SaveCertificate.
        buttons.Controls.Add(NewButton("Save (Process)", Sub() SaveCertificate(TypeDefinition.TorrensSaveType.Process)))
        buttons.Controls.Add(NewButton("Save (Edit)", Sub() SaveCertificate(TypeDefinition.TorrensSaveType.Edit)))
        buttons.Controls.Add(NewButton("Certificate types", Sub() _lookups.LoadLookupValue(TypeDefinition.ValidationType.Certificate)))
        buttons.Controls.Add(NewButton("Consideration types", Sub() _lookups.LoadLookupValue(TypeDefinition.ValidationType.Consideration)))
        ' WinForms docks controls from the back of the collection forward, so status, lookups,
        ' tasks and buttons take their edges first, and the certificate view, first in the array,
        ' fills what is left.
        Controls.AddRange(New Control() {certificateView, buttons, _tasks, _lookups, _status})
        ' Assigning the WithEvents field attaches the memorial handlers. It must follow the
        ' creation of the certificate control and come before any memorial can be picked.
        _memorials = _certificateControl.MemorialsControl
        _tasks.LoadTorrensTaskViews()
        _tasks.CanAddNew = True
        ' Certificate 1 is shown at start, read through the repository.
        _certificateControl.LoadCertificate(Repository.Torrens.GetSingle(1))
        ' The editor opens on certificate types, matching the first lookup button.
        _lookups.LoadLookupValue(TypeDefinition.ValidationType.Certificate)
    End Sub

    ''' <summary>
    ''' Builds a button from a caption and an action; the Click handler ignores its sender and
    ''' arguments and just runs the action.
    ''' </summary>
    Private Function NewButton(ByVal caption As String, ByVal action As Action) As Button
        Dim button As New Button With {.Text = caption, .AutoSize = True}
        AddHandler button.Click, Sub() action()
        Return button
    End Function

    Private Sub SaveCertificate(ByVal saveType As TypeDefinition.TorrensSaveType)
        ' The returned criteria carry the success flag, the saved certificate and any critical
        ' messages; a successful save of number 12 with no messages shows "Saved: True  Number: 12
        ' ".
        Dim criteria = _certificateControl.SaveCertificate(saveType)
        _status.Text = String.Format("Saved: {0}  Number: {1}  {2}", criteria.WasSuccessfullySaved,
                                     criteria.TorrensCertificate.Number, String.Join(" ", criteria.CriticalMessages))
    End Sub

    Private Sub Tasks_AddNewTorrens(sender As Object, e As EventArgs) Handles _tasks.AddNewTorrens
        ' Replaces the certificate shown with a new, empty TorrensCertificate.
        _certificateControl.LoadCertificate(New TorrensCertificate())
        _status.Text = "New certificate"
    End Sub

    Private Sub Tasks_SearchTorrens(criteria As TorrensSearchCriteria) Handles _tasks.SearchTorrens
        ' SearchTitle is used as the format string: {0} receives DateFrom and {1} receives DateTo,
        ' both as short dates in the current culture.
        _status.Text = String.Format(criteria.SearchTitle, criteria.DateFrom.Value.ToShortDateString(), criteria.DateTo.Value.ToShortDateString())
    End Sub

    Private Sub Tasks_OpenSearch() Handles _tasks.OpenSearch
        _status.Text = "Search Torrens"
    End Sub

    ''' <summary>
    ''' The host's memorial dialog, at its plainest: a document number fills the memorial.
    ''' </summary>
    Private Sub Memorials_MemorialSelected(sender As Object, e As TorrensMemorialEventArgs) Handles _memorials.MemorialSelected
        If e.Memorial Is Nothing Then Return
        ' The current number is offered as the default. InputBox returns an empty string on
        ' Cancel, so the next line handles both Cancel and a blank entry.
        Dim number = InputBox("Document number:", "Memorial", e.Memorial.DocumentNumber)
        If number = String.Empty Then Return
        Dim document = Repository.Documents.GetDocument(number)
        ' A document with Id 0 is taken to mean that no document has that number.
        If document.Id = 0 Then
            MessageBox.Show("Document " & number & " is unknown.")
            Return
        End If
        ' Casts to the concrete TorrensMemorial to set its fields; a memorial of any other class
        ' makes this cast throw.
        Dim memorial = CType(e.Memorial, TorrensMemorial)
        memorial.DocumentId = document.Id
        memorial.DocumentNumber = document.Number
        memorial.InstrumentType = document.InstrumentType
        memorial.DocumentDate = document.DocumentDate
        memorial.RecordDate = document.RecordDate
        memorial.Consideration = document.Consideration
        ' The filled memorial is handed back to the memorials control to store.
        _memorials.SaveMemorial(memorial)
    End Sub

    Private Sub Memorials_DocumentSelected(sender As Object, e As TorrensEventArgs(Of Integer)) Handles _memorials.DocumentSelected
        ' e.Value carries a document id, which is looked up again to show its number.
        MessageBox.Show("Document " & Repository.Documents.GetDocument(e.Value).Number)
    End Sub

    Private Sub Lookups_AddOrEdit(sender As Object, e As ValidatorEventArgs) Handles _lookups.AddValidator, _lookups.EditValidator
        ' One handler serves both Add and Edit, and e.ValidatorId chooses the entry. Certificate
        ' types get the advanced entry control; every other type gets the plain one.
        Dim entry As ISingleLookupControl = If(e.Type = TypeDefinition.ValidationType.Certificate,
                                                CType(New TorrensSingleLookupControlAdvanced(), ISingleLookupControl),
                                                New TorrensSingleLookupControl())
        entry.LoadValidator(e.ValidatorId, e.Type)
        Using dialog As New Form With {.Text = "Lookup value", .Size = New Size(260, 200)}
            Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
            DirectCast(entry, Control).Dock = DockStyle.Fill
            dialog.Controls.AddRange(New Control() {DirectCast(entry, Control), ok})
            ' OK only asks the entry to save. The dialog closes only through SuccessfulEntry, so
            ' an invalid entry leaves it open with its critical messages shown.
            AddHandler ok.Click, Sub() entry.SaveValidator()
            AddHandler entry.InvalidEntryError, Sub(s, err) MessageBox.Show(String.Join(Environment.NewLine, err.Criticals))
            AddHandler entry.SuccessfulEntry, Sub()
                                                  dialog.Close()
                                                  ' After a successful save, the list of the same type
                                                  ' is reloaded so that the new or changed value
                                                  ' appears.
                                                  _lookups.LoadLookupValue(e.Type)
                                              End Sub
            ' The dialog is modal with this form as its owner, and Using disposes it and its
            ' controls once it closes.
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub Lookups_Disable(sender As Object, e As ValidatorEventArgs) Handles _lookups.DisableValidator
        ' Only reloads the list of that type so that it shows the value's new state.
        _lookups.LoadLookupValue(e.Type)
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Tells the memorials control before the base raises FormClosing, so this runs even if a
        ' FormClosing handler later cancels the close.
        _memorials.Closing()
        MyBase.OnFormClosing(e)
    End Sub

End Class
