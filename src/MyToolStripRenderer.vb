''' <summary>
''' The renderer Form1_Load gives ToolStripManager, so it draws every tool strip, menu and status
''' bar of the program that uses the manager render mode.
''' </summary>
Public Class MyToolStripRenderer
    Inherits ToolStripProfessionalRenderer
End Class
