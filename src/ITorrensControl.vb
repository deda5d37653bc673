''' <summary>
''' A control of the module that the host places on its own screens.
''' </summary>
Public Interface ITorrensControl
    ''' <summary>The control that takes the focus when the screen opens.</summary>
    Property InitialFocusControl As Control
End Interface
