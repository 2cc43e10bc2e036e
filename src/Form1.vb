Imports System.Data.SqlClient

Public Class Form1
    Private conexion As New SqlConnection
    Private adaptador As New SqlDataAdapter
    Private comando As SqlCommand
    Private reader As SqlDataReader
    Public server = "PC03\SQLEXPRESS"

    Private Sub chk_verContraseña_CheckedChanged(sender As Object, e As EventArgs) Handles chk_verContraseña.CheckedChanged
        ' Checking the box clears PasswordChar so the password shows as plain text, and unchecking
        ' masks it again with asterisks.
        If chk_verContraseña.Checked = True Then
            txt_passwd.PasswordChar = ""
        Else
            txt_passwd.PasswordChar = "*"
        End If
    End Sub

    Private Sub btn_iniciar_Click(sender As Object, e As EventArgs) Handles btn_iniciar.Click
        ' Any runtime error in this handler, such as a failed Open or a column read, jumps to
        ' erro_load.
        On Error GoTo erro_load
        ' All three fields are required, and a missing one stops here before any connection is
        ' attempted.
        If txt_user.Text = "" Or txt_passwd.Text = "" Or txt_server.Text = "" Then
            MsgBox("Ingrese todos los datos", vbExclamation, "Conexión SQL")
            Exit Sub
        End If

        'INICIALIZAR VARIABLES
        Dim login As Boolean = False
        Dim usuario As String
        Dim passwd As String
        server = txt_server.Text
        ' Connects to the Usuarios database on the typed server with Windows integrated security,
        ' so the typed user and password serve only as query values.
        conexion = New SqlConnection("server=" & server & "; database=Usuarios; integrated security=true")
        Dim comando As SqlCommand = conexion.CreateCommand
        comando.CommandText = "SELECT * FROM Usuarios WHERE usuario = @usuario AND passwd = @passwd"
        comando.Parameters.AddWithValue("@usuario", txt_user.Text)
        comando.Parameters.AddWithValue("@passwd", txt_passwd.Text)
        conexion.Open()
        reader = comando.ExecuteReader()

        'VERIFICAR SI SE INICIA SESIÓN O NO
        Do While reader.Read = True
            usuario = reader.GetString(0)
            passwd = reader.GetString(1)
            ' Each returned row is compared again in code, so login becomes true if any row's
            ' first two columns exactly match the typed values.
            If usuario = txt_user.Text And passwd = txt_passwd.Text Then
                login = True
            End If
        Loop
        ' Closed before branching, so the connection is released on both outcomes.
        conexion.Close()

        'INICIAR SESIÓN BIEN O MAL
        If login = True Then
            MsgBox("Bienvenido " & txt_user.Text, 64 & 0, "SQL Conexión")
            Form2.Show()
            ' The form is hidden, not closed, so the second form stays up.
            Me.Hide()
        Else
            MsgBox("Usuario o contraseña incorrectos", vbExclamation, "SQL Conexión")
        End If
        ' Return keeps a successful run from falling into the error block.
        Return

erro_load:
        conexion.Close()
        MsgBox("El sistema no se conectó a la base de datos" & vbCrLf & "Verifique que el servidor exista", vbExclamation, "Conexion SQL")

    End Sub

    Private Sub btn_salir_Click(sender As Object, e As EventArgs) Handles btn_salir.Click
        If MsgBox("¿Seguro que quiere salir?", vbYesNo + vbInformation, "Conexión SQL") = vbYes Then
            Me.Close()
            Form2.Close()
        End If
    End Sub

    Private Sub btn_about_Click(sender As Object, e As EventArgs) Handles btn_about.Click
        MsgBox("Aplicación creada por: Carlos Ruiz Mora 12-2B 2024", vbInformation, "Conexión SQL")
    End Sub
End Class
