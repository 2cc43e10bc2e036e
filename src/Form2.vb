Public Class Form2
    'Form1 is only hidden after the login: closing Form2 ends the program.
    Private Sub Form2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.Close()
    End Sub
End Class
