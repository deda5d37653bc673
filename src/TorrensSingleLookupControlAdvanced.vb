' Edits a certificate-type lookup entry's name and active flag, plus the report definition tied to
' it through a combo box. On load, the combo is filled with report entries and set to the entry's
' current ReportDefinitionId. Each selection writes the chosen report's Value back into that
' field. Save updates entries whose Value is above zero, and creates the rest only when both name
' and combo text are filled.
Imports AutoTorrensModule.Domain

Public Class TorrensSingleLookupControlAdvanced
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

        ' New entries, whose Value is zero or less, start checked as active.
        If _validator.Value <= 0 Then
            chkIsActive.Checked = True
        Else
            chkIsActive.Checked = _validator.IsActive
        End If

    End Sub

    Public Sub SaveValidator() Implements ISingleLookupControl.SaveValidator
        If Me.Validator.Value > 0 Then
            If txtName.Text <> String.Empty Then
                _validator.Name = txtName.Text
                _validator.IsActive = chkIsActive.Checked
                Repository.Validation.ChangeValidatorEntry(_validator)
                RaiseEvent SuccessfulEntry(Me, New EventArgs)
            End If
        Else
            ' Creating needs both fields. When either is blank, the Else branch reports each blank
            ' field on its own, so a blank name and a blank report type give two critical
            ' messages.
            If txtName.Text <> String.Empty And cboOptions.Text <> String.Empty Then
                _validator.Name = txtName.Text
                _validator.IsActive = chkIsActive.Checked
                Repository.Validation.CreateValidatorEntry(_validator)
                RaiseEvent SuccessfulEntry(Me, New EventArgs)
            Else
                If txtName.Text = String.Empty Then AddCritical("Name cannot be blank.")
                If cboOptions.Text = String.Empty Then AddCritical("Report type cannot be blank")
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

    Private Sub TorrensSingleLookupControlAdvanced_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' LoadValidator must run before the control loads, and it must load a CertificateType. If
        ' nothing is loaded, reading ReportDefinitionId throws.
        ' The combo opens with the entry's current report definition selected.
        loadComboBoxWithItems(cboOptions, ReportBindingSource, TypeDefinition.ValidationType.Report, CType(_validator, CertificateType).ReportDefinitionId)

    End Sub

    Private Sub cboOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOptions.SelectedIndexChanged
        Dim cbo As ComboBox = CType(sender, ComboBox)

        ' SelectedIndex is -1 when nothing is selected, and the stored report id is then left as
        ' it was.
        If cbo.SelectedIndex > -1 Then
            ' The combo's items are IValidator report entries. The selected report's Value is what
            ' gets stored as the entry's ReportDefinitionId.
            Dim report As IValidator = CType(cbo.Items(cbo.SelectedIndex), IValidator)

            CType(_validator, CertificateType).ReportDefinitionId = report.Value
        End If
    End Sub
End Class
