''' <summary>
''' The progress bar of the registry backup window.
''' </summary>
Public Class JProgressBar
    Inherits ProgressBar
End Class
