' Stand-in for the Telerik UI for WinForms library (Telerik.WinControls.UI). It is a small
' stand-in written for this module: it holds only the types and members the module's code
' calls, and is not vendor code.

Namespace Telerik.WinControls.UI

    ''' <summary>
    ''' A date entry box. <see cref="Text"/> is empty until a date is set or typed; setting
    ''' <see cref="Value"/> shows the date as short-date text.
    ''' </summary>
    Public Class RadDateTimePicker
        Inherits TextBox

        Private _value As Date = Date.Today
        Private _showingValue As Boolean
        Private _element As RadDateTimePickerElement

        ''' <summary>
        ''' The picked date. Before any date is picked it is today's date while
        ''' <see cref="Text"/> is empty.
        ''' </summary>
        Public Property Value As Date
            Get
                Return _value
            End Get
            Set(value As Date)
                _value = value
                _showingValue = True
                Try
                    Me.Text = value.ToShortDateString()
                Finally
                    _showingValue = False
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The element that gives access to the drop-down calendar.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property DateTimePickerElement As RadDateTimePickerElement
            Get
                If _element Is Nothing Then _element = New RadDateTimePickerElement()
                Return _element
            End Get
        End Property

        ''' <summary>
        ''' Takes a typed date into <see cref="Value"/> when the text parses as a date.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not _showingValue Then
                Dim typed As Date
                If Date.TryParse(Me.Text, typed) Then _value = typed
            End If
            MyBase.OnTextChanged(e)
        End Sub

    End Class

    ''' <summary>
    ''' The inner element of a <see cref="RadDateTimePicker"/>. Its current behaviour is a
    ''' <see cref="RadDateTimePickerCalendar"/> made once per picker.
    ''' </summary>
    Public Class RadDateTimePickerElement

        Private ReadOnly _behavior As New RadDateTimePickerCalendar()

        ''' <summary>
        ''' The behaviour in use: the calendar drop-down of the picker.
        ''' </summary>
        Public Function GetCurrentBehavior() As RadDateTimePickerBehaviorDirector
            Return _behavior
        End Function

    End Class

    ''' <summary>
    ''' Base of the ways a date picker lets the user pick a date.
    ''' </summary>
    Public MustInherit Class RadDateTimePickerBehaviorDirector
    End Class

    ''' <summary>
    ''' The behaviour that picks a date from a drop-down calendar.
    ''' </summary>
    Public Class RadDateTimePickerCalendar
        Inherits RadDateTimePickerBehaviorDirector

        ''' <summary>
        ''' The drop-down calendar.
        ''' </summary>
        Public ReadOnly Property Calendar As New RadCalendar()

    End Class

    ''' <summary>
    ''' A calendar's state: the date that has focus (and is therefore shown).
    ''' </summary>
    Public Class RadCalendar

        ''' <summary>
        ''' The date that has focus. It starts as today's date.
        ''' </summary>
        Public Property FocusedDate As Date = Date.Today

    End Class

End Namespace
