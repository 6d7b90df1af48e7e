Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LINE1 As System.Windows.Forms.Panel
    Friend WithEvents LINE2 As System.Windows.Forms.Panel
End Class
