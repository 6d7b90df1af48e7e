''' <summary>
''' The tab control of the main window and of the settings window.
''' </summary>
Public Class VTabControl
    Inherits TabControl
End Class
