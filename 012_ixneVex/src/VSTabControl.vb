''' <summary>
''' The tab control of the option and call log dialogs; they handle its Selecting event.
''' </summary>
Public Class VSTabControl
    Inherits TabControl
End Class
