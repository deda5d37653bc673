' Lets a user edit the name and active flag of one validation lookup entry. LoadValidator fetches
' the entry from the repository and fills the text and check boxes. SaveValidator writes them
' back, then either updates or creates the entry. LoadValidator must run first, because both
' methods use the stored entry. Errors from InternalValidationError are passed on as
' InvalidEntryError.
Imports AutoTorrensModule.Domain

Public Class TorrensSingleLookupControl
    Implements ISingleLookupControl

    Public Event InvalidEntryError As System.EventHandler(Of ValidationErrorEventArgs) Implements ISingleLookupControl.InvalidEntryError
    Public Event SuccessfulEntry As System.EventHandler Implements ISingleLookupControl.SuccessfulEntry

    Private _validator As IValidator

    Public ReadOnly Property Validator() As Domain.IValidator Implements ISingleLookupControl.Validator
        Get
            Return _validator
        End Get
    End Property

    Public Sub LoadValidator(ByVal id As Integer, _
                             ByVal type As TypeDefinition.ValidationType) Implements ISingleLookupControl.LoadValidator
        _validator = Repository.Validation.GetSingleValidation(type, id, False)

        txtName.Text = _validator.Name

        ' A Value of zero or less marks an entry that SaveValidator will create rather than
        ' update, so new entries start out checked as active.
        If _validator.Value <= 0 Then
            chkIsActive.Checked = True
        Else
            chkIsActive.Checked = _validator.IsActive
        End If

    End Sub

    Public Sub SaveValidator() Implements ISingleLookupControl.SaveValidator
        ' Value picks the repository call: for example, 5 goes to ChangeValidatorEntry and 0 goes
        ' to CreateValidatorEntry. SuccessfulEntry is raised only after that call returns.
        If Me.Validator.Value > 0 Then
            If txtName.Text <> String.Empty Then
                _validator.Name = txtName.Text
                _validator.IsActive = chkIsActive.Checked
                Repository.Validation.ChangeValidatorEntry(_validator)
                RaiseEvent SuccessfulEntry(Me, New EventArgs)
            End If
        Else
            If txtName.Text <> String.Empty Then
                _validator.Name = txtName.Text
                _validator.IsActive = chkIsActive.Checked
                Repository.Validation.CreateValidatorEntry(_validator)
                RaiseEvent SuccessfulEntry(Me, New EventArgs)
            Else
                AddCritical("Name cannot be blank.")
            End If

        End If

        ValidateWarnings()
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AddHandler InternalValidationError, AddressOf forwardValidationErrors
    End Sub

    Private Sub forwardValidationErrors(ByVal sender As Object, ByVal e As ValidationErrorEventArgs)
        RaiseEvent InvalidEntryError(sender, e)
    End Sub

End Class
