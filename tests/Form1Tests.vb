Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

'Form1 as the program makes it (its default instance), on an STA thread of the test's own.
'The login tests need the SqlServer stand-in with tests/usuarios.csv (tests/run).
Public Class Form1Tests

    ''' <summary>
    ''' Runs one test against Form1's default instance on a new STA thread, because WinForms
    ''' controls and modal message boxes need a single-threaded apartment. The three text boxes are
    ''' filled before the test body runs. Any exception is carried back to the caller's thread.
    ''' </summary>
    Private Shared Sub EnVentana(prueba As Action(Of Form1), Optional usuario As String = "", Optional passwd As String = "", Optional servidor As String = "")
        Dim fallo As Exception = Nothing
        Dim hilo As New Thread(Sub()
                                   Try
                                       ' This is the same default instance the program uses, so
                                       ' Form2's FormClosed handler, which calls Form1.Close(),
                                       ' reaches this very window.
                                       Dim ventana = My.MyProject.Forms.Form1
                                       ventana.Show()
                                       ventana.Controls("txt_user").Text = usuario
                                       ventana.Controls("txt_passwd").Text = passwd
                                       ventana.Controls("txt_server").Text = servidor
                                       prueba(ventana)
                                   Catch ex As Exception
                                       ' An exception does not cross threads by itself, so it is
                                       ' kept here until Join returns.
                                       fallo = ex
                                   End Try
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        hilo.Join()
        ' Rethrowing through ExceptionDispatchInfo keeps the original stack trace, so xUnit
        ' reports the failed assertion as if it ran on the test thread.
        If fallo IsNot Nothing Then ExceptionDispatchInfo.Capture(fallo).Throw()
    End Sub

    'Clicks a button and answers each message box it raises; returns their texts.
    Private Shared Function Pulsar(ventana As Form1, boton As String, Optional respuesta As DialogResult = DialogResult.OK) As List(Of String)
        Dim textos As New List(Of String)
        ' A WinForms Timer ticks on this thread's message loop, which keeps running inside a modal
        ' dialog's own loop. So the handler runs while PerformClick is still blocked in a message
        ' box.
        Dim reloj As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler reloj.Tick, Sub()
                                   ' Only boxes whose DialogResult is still None are taken. A box
                                   ' that is already answered but not yet closed is therefore not
                                   ' recorded twice on a later tick. The text is read from a
                                   ' private field by reflection.
                                   For Each caja In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.DialogResult = DialogResult.None).ToList()
                                       textos.Add(caja.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caja))
                                       ' Setting DialogResult on a modal form closes it, which
                                       ' lets the button's handler go on.
                                       caja.DialogResult = respuesta
                                   Next
                               End Sub
        reloj.Start()
        CType(ventana.Controls(boton), Button).PerformClick()
        ' The timer is stopped only after PerformClick returns, so every box the click raised has
        ' been answered by then.
        reloj.Stop()
        Return textos
    End Function

    <Fact>
    Public Sub VerContraseñaMuestraYOcultaLaContraseña()
        EnVentana(Sub(ventana)
                      Dim casilla = CType(ventana.Controls("chk_verContraseña"), CheckBox)
                      Dim passwd = CType(ventana.Controls("txt_passwd"), TextBox)
                      casilla.Checked = True
                      ' ChrW(0) means no masking character, so the password shows as typed.
                      Assert.Equal(ChrW(0), passwd.PasswordChar)
                      casilla.Checked = False
                      Assert.Equal("*"c, passwd.PasswordChar)
                  End Sub)
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraElAutor()
        EnVentana(Sub(ventana) Assert.Equal({"Aplicación creada por: Carlos Ruiz Mora 12-2B 2024"}, Pulsar(ventana, "btn_about")))
    End Sub

    <Fact>
    Public Sub SalirPreguntaYCierraSoloConSi()
        EnVentana(Sub(ventana)
                      ' Answering No must leave Form1 shown. The second click answers Yes, and the
                      ' form is then expected to be disposed.
                      Assert.Equal({"¿Seguro que quiere salir?"}, Pulsar(ventana, "btn_salir", DialogResult.No))
                      Assert.True(ventana.Visible)
                      Pulsar(ventana, "btn_salir", DialogResult.Yes)
                      Assert.True(ventana.IsDisposed)
                  End Sub)
    End Sub

    'One message only: it never connects to the server typed.
    <Fact>
    Public Sub IniciarConUnCampoVacioPideTodosLosDatos()
        ' The password is empty, so the click should stop at the check for empty fields.
        EnVentana(Sub(ventana) Assert.Equal({"Ingrese todos los datos"}, Pulsar(ventana, "btn_iniciar")), "ana", "", "localhost")
    End Sub

    'luis is the second row; closing Form2 closes Form1 too.
    <Fact>
    Public Sub IniciarConUsuarioYContraseñaBuenosAbreForm2()
        EnVentana(Sub(ventana)
                      Assert.Equal({"Bienvenido luis"}, Pulsar(ventana, "btn_iniciar"))
                      ' Single fails if the login opened no Form2 or more than one.
                      Dim siguiente = Application.OpenForms.OfType(Of Form2).Single()
                      Assert.True(siguiente.Visible)
                      Assert.False(ventana.Visible)
                      siguiente.Close()
                      Assert.True(ventana.IsDisposed)
                  End Sub, "luis", "clave_luis", "localhost")
    End Sub

    'ana with the other row's password; the connection is closed after the query.
    <Fact>
    Public Sub IniciarConContraseñaAjenaNoEntra()
        EnVentana(Sub(ventana)
                      Assert.Equal({"Usuario o contraseña incorrectos"}, Pulsar(ventana, "btn_iniciar"))
                      ' The private field conexion is read by reflection. Its State must be Closed
                      ' even when no row matched.
                      Assert.Equal("Closed", GetType(Form1).GetField("conexion", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ventana).State.ToString())
                      Assert.True(ventana.Visible)
                      Assert.Empty(Application.OpenForms.OfType(Of Form2))
                  End Sub, "ana", "clave_luis", "localhost")
    End Sub

    <Fact>
    Public Sub IniciarSinServidorAvisaQueNoSeConecto()
        ' The server name points at an instance that does not exist, so the connection fails and
        ' exactly one message is expected.
        EnVentana(Sub(ventana) Assert.Equal({"El sistema no se conectó a la base de datos" & vbCrLf & "Verifique que el servidor exista"}, Pulsar(ventana, "btn_iniciar")), "ana", "clave_ana", "localhost\NOEXISTE")
    End Sub
End Class
