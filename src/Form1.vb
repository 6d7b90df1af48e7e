''' <summary>
''' Keeps the window from maximizing or minimizing: OnLoad hides those buttons and sets the minimum
''' size to the load size, and WndProc drops the matching system commands.
''' </summary>
Public Class Form1
    Private initSize As Size
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.MaximizeBox = False : Me.MinimizeBox = False

        initSize = Me.Size
        Me.MinimumSize = Me.Size
        MyBase.OnLoad(e)
    End Sub



    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H112 Then
            ' Clearing the low four bits lets the command match whatever flags the system packs
            ' there.
            Dim sc As Integer = CInt(m.WParam) And Convert.ToInt32("0xFFF0", 16)

            If sc = &HF030 OrElse sc = &HF020 Then
                Exit Sub

            End If
        End If

        MyBase.WndProc(m)
    End Sub
End Class
