Imports AutoTorrensModule.Domain

''' <summary>
''' Base of the module's entry panels: collects validation messages and fills lookup combos.
''' </summary>
Public Class AControl
    Inherits UserControl

    Private _criticals As New List(Of String)

    ''' <summary>
    ''' Raised by ValidateWarnings with the messages collected since the last call.
    ''' </summary>
    Public Event InternalValidationError As EventHandler(Of ValidationErrorEventArgs)

    ''' <summary>
    ''' True while the control is shown in a designer, where there is no repository to read.
    ''' </summary>
    Protected ReadOnly Property IsDesignerHosted() As Boolean
        Get
            Return DesignMode OrElse System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime
        End Get
    End Property

    Protected Sub AddCritical(ByVal message As String)
        _criticals.Add(message)
    End Sub

    ''' <summary>
    ''' Raises InternalValidationError when messages were collected, then starts afresh.
    ''' </summary>
    Protected Sub ValidateWarnings()
        If _criticals.Count > 0 Then
            RaiseEvent InternalValidationError(Me, New ValidationErrorEventArgs(New List(Of String), _criticals))
            _criticals = New List(Of String)
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo with the active values of the type, showing their names, and selects the
    ''' one whose Value is given.
    ''' </summary>
    Protected Sub loadComboBoxWithItems(ByVal combo As ComboBox, ByVal source As BindingSource,
                                        ByVal type As TypeDefinition.ValidationType, ByVal selectedValue As Integer)
        source.DataSource = Repository.Validation.GetValidationList(type, True).ToList()
        combo.DisplayMember = "Name"
        combo.Items.Clear()
        For Each item As IValidator In source.List
            combo.Items.Add(item)
            If item.Value = selectedValue Then combo.SelectedItem = item
        Next
    End Sub

End Class
