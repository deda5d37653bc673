' Base class with a handler that points a date picker's drop-down calendar at today when the
' picker shows no text, or else at the picker's own value.
Imports AutoTorrensModule.Domain
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Public MustInherit Class ANonStandardControls

    Protected Overridable Sub setTodayOnDatePicker(ByVal sender As Object, ByVal e As TorrensEventArgs(Of RadDateTimePicker))
        If (Not e.Value Is Nothing) Then
            Dim radDateTimePicker As RadDateTimePicker = e.Value
            Dim radDateTimePickerCalendar As RadDateTimePickerCalendar = radDateTimePicker.DateTimePickerElement.GetCurrentBehavior
            Dim radCalendar As RadCalendar = radDateTimePickerCalendar.Calendar
            ' Empty text counts as no date chosen, so the calendar opens on the current date
            ' instead of on Value.
            If (radDateTimePicker.Text = String.Empty) Then
                radCalendar.FocusedDate = DateTime.Now
            Else
                radCalendar.FocusedDate = radDateTimePicker.Value
            End If
        End If
    End Sub
End Class
