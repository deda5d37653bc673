''' <summary>
''' Lists the validators of one validation type and lets the user add, edit or disable them.
''' LoadLookupValue must run first because it stores the type in _type, which every later repository
''' call and event reuses. It loads the repository list into the binding source and builds one list
''' view item per validator whose Value is above zero, keeping that Value in the item's Tag. Add,
''' Edit and double-click only raise events for the host to handle, while Disable writes the change
''' through the repository before raising DisableValidator.
''' </summary>
Public Class TorrensLookupEditorControl

    Public Event AddValidator As EventHandler(Of Domain.ValidatorEventArgs)
    Public Event EditValidator As EventHandler(Of Domain.ValidatorEventArgs)
    Public Event DisableValidator As EventHandler(Of Domain.ValidatorEventArgs)

    ' The validation type that the members of this editor require. 
    Private _type As Domain.TypeDefinition.ValidationType

    Public Sub LoadLookupValue(ByVal type As Domain.TypeDefinition.ValidationType)
        _type = type

        ' Both sources are cleared first so that repeated loads replace the list instead of adding
        ' to it.
        ValidatorBindingSource.Clear()
        lvwLookupValues.Items.Clear()

        ' Only Consideration and Certificate load data; any other type leaves the list empty.
        Select Case _type
            Case Domain.TypeDefinition.ValidationType.Consideration
                ValidatorBindingSource.DataSource = Repository.Validation.GetValidationList(Domain.TypeDefinition.ValidationType.Consideration, False)
            Case Domain.TypeDefinition.ValidationType.Certificate
                ValidatorBindingSource.DataSource = Repository.Validation.GetValidationList(Domain.TypeDefinition.ValidationType.Certificate, False)
        End Select

        Dim item As Domain.IValidator

        For Each item In ValidatorBindingSource.List
            ' Entries with a Value of zero or less are left out of the list view.
            If item.Value > 0 Then
                Dim litem As New ListViewItem
                litem.Text = item.Name
                ' The Tag holds the validator's Value, which later becomes the key for
                ' GetSingleValidation and the event arguments.
                litem.Tag = item.Value
                ' Active items use image index 0; inactive ones use image index 1 and grey text.
                If item.IsActive Then
                    litem.ImageIndex = getEnabledIcon(type)
                Else
                    litem.ImageIndex = getDisabledIcon(type)
                    litem.ForeColor = Color.Gray
                End If
                lvwLookupValues.Items.Add(litem)
            End If
        Next

    End Sub

    Private Function getEnabledIcon(ByVal type As Domain.TypeDefinition.ValidationType) As Integer
        Return 0
    End Function

    Private Function getDisabledIcon(ByVal type As Domain.TypeDefinition.ValidationType) As Integer
        Return 1
    End Function

    Private Sub lvwLookupValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwLookupValues.SelectedIndexChanged
        updateEnabledState()
    End Sub

    Private Sub lvwLookupValues_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwLookupValues.DoubleClick
        RetrieveItem()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        RaiseEvent AddValidator(Me, New Domain.ValidatorEventArgs(0, _type))
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        RetrieveItem()
    End Sub

    Private Sub btnDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisable.Click
        ' This needs exactly one selected item, so with several selected, nothing happens even
        ' though the button is enabled.
        If lvwLookupValues.SelectedItems.Count = 1 Then
            Dim validation As Domain.IValidator
            validation = Repository.Validation.GetSingleValidation(_type, lvwLookupValues.SelectedItems(0).Tag, False)
            validation.IsActive = False

            ' The delete prompt appears only when the repository reports the validator as unused.
            If Not Repository.Validation.IsValidationUsed(validation) Then
                If MessageBox.Show("This item is not used by any other Certificates, " & Environment.NewLine _
                                & "Would you like to Delete it also?", "Delete", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    validation.ShouldDelete = True
                End If
            End If

            ' The inactive state is saved whether or not the user chose to delete.
            Repository.Validation.ChangeValidatorEntry(validation)

            RaiseEvent DisableValidator(Me, New Domain.ValidatorEventArgs(lvwLookupValues.SelectedItems(0).Tag, _type))
        End If

    End Sub

    Private Sub updateEnabledState()
        ' Any selection count above zero enables both buttons.
        Dim shouldEnable As Boolean = lvwLookupValues.SelectedItems.Count > 0
        btnEdit.Enabled = shouldEnable
        btnDisable.Enabled = shouldEnable
    End Sub

    Private Sub RetrieveItem()
        ' Edit acts only when exactly one item is selected.
        If lvwLookupValues.SelectedItems.Count = 1 Then
            RaiseEvent EditValidator(Me, New Domain.ValidatorEventArgs(lvwLookupValues.SelectedItems(0).Tag, _type))
        End If
    End Sub

End Class
