Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>Jobs 8 and 9 through Chromium, Selenium and the WhatsApp Web stand-in.</summary>
Public Class EnvioTests
    Private Const Registrado As String = "51987654321"
    Private Const NoRegistrado As String = "51911111111"
    Private ReadOnly f As wsp_masivo = Entorno.Form

    ''' <summary>Starts a send as the user does, answering Yes, and returns its worker.</summary>
    Private Function Iniciar() As Thread
        ' The worker ends by waiting for Enter before it closes the browser.
        Console.SetIn(New StringReader(vbLf))
        Dim anterior = Trabajador()
        Entorno.Clic(f.Button2)
        Assert.StartsWith("¿Estás seguro", Entorno.Responder("Yes"))
        Return Esperar(Function() If(Trabajador() Is anterior, Nothing, Trabajador()))
    End Function

    Private Sub Enviar()
        Assert.True(Iniciar().Join(TimeSpan.FromMinutes(3)))
    End Sub

    ''' <summary>Credit 50, no media, and the user to charge.</summary>
    Private Sub Preparar(usuario As String, soloEnBlanco As Boolean)
        MEMORY_USERID = usuario
        Entorno.EnUI(Sub()
                         f.tlblcredito.Text = "50"
                         f.CheckBox1.Checked = False
                         f.cbxSinEnviar.Checked = soloEnBlanco
                     End Sub)
    End Sub

    Private Function Trabajador() As Thread
        Return CType(GetType(wsp_masivo).GetField("envioThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Thread)
    End Function

    ''' <summary>The chromedriver processes now running: one a browser that Selenium opened.</summary>
    Private Shared Function Drivers() As HashSet(Of Integer)
        Return New HashSet(Of Integer)(Process.GetProcessesByName("chromedriver").Select(Function(p) p.Id))
    End Function

    <Fact>
    Public Sub Job8_IniciarRehusaSinRutaDeMediaSinFilasOSinCredito()
        Entorno.EnUI(Sub()
                         f.CheckBox1.Checked = True
                         f.txtImagen.Text = ""
                     End Sub)
        Entorno.Clic(f.Button2)
        Assert.Equal("Si va enviar imagen examine una imagen.", Entorno.Responder("OK"))

        Entorno.EnUI(Sub() f.CheckBox1.Checked = False)
        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"})
        Entorno.Clic(f.Button2)
        Entorno.Responder("Yes")
        Assert.Equal("No hay información cargada..", Entorno.Responder("OK"))

        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"}, {Registrado, "Ana", "Hola"}, {Registrado, "Ana", "Hola"}, {Registrado, "Ana", "Hola"})
        Entorno.EnUI(Sub() f.tlblcredito.Text = "2")
        Entorno.Clic(f.Button2)
        Entorno.Responder("Yes")
        Assert.StartsWith("No tienes crédito suficiente", Entorno.Responder("OK"))
        Assert.True(f.Button2.Enabled)
    End Sub

    <Fact>
    Public Sub Job9_CancelarCobraLoEnviadoYElSiguienteInicioAbreOtroNavegador()
        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"}, {Registrado, "Ana", "Uno"}, {Registrado, "Ana", "Dos"}, {Registrado, "Ana", "Tres"})
        Preparar("u9", soloEnBlanco:=True)
        Dim hilo = Iniciar()
        Esperar(Function() If(Entorno.Colores().FirstOrDefault() = Color.Green, "", Nothing), 120)
        ' Sent rows deleted mid-run: the run goes on with the rows left.
        Entorno.EnUI(Sub() f.btnEliminarYaenviados.PerformClick())
        Esperar(Function() If(Entorno.Colores().FirstOrDefault() = Color.Green, "", Nothing), 60)
        Entorno.EnUI(Sub() f.Button5.PerformClick())
        Assert.False(hilo.IsAlive)
        Assert.Contains("u9" & vbTab & "2", Entorno.Leer("/cargos").Split(CChar(vbLf)))
        Assert.Equal("48", f.tlblcredito.Text)
        Assert.True(f.Button2.Enabled)
        Assert.False(f.Button5.Enabled)

        ' The next start opens a browser; the charge at the end fails, and that browser still closes.
        Dim abiertos = Drivers()
        hilo = Iniciar()
        Esperar(Function() If(Entorno.Colores().All(Function(c) c = Color.Green), "", Nothing), 120)
        Entorno.Servidor.Detener()
        Try
            Assert.True(hilo.Join(TimeSpan.FromMinutes(1)))
        Finally
            Entorno.IniciarServidor()
        End Try
        Assert.Empty(Drivers().Except(abiertos))
        ' Unswapped by the failed charge, the buttons come back through Cancel, as the user does.
        Entorno.EnUI(Sub() f.Button5.PerformClick())
    End Sub

    <Fact>
    Public Sub Job8_EnvioDeTextoYLuegoDeMediaSoloAFilasEnBlanco()
        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"}, {Registrado, "Ana", "Hola Ana"}, {NoRegistrado, "Beto", "Hola Beto"}, {"51900000001", "Carla", ""})
        Preparar("u8", soloEnBlanco:=False)
        Dim antes = Entorno.Leer("/enviados")
        Dim abiertos = Drivers()
        Enviar()
        Assert.Equal({Color.Green, Color.Red, Color.Red}, Entorno.Colores())
        Assert.Contains(NoRegistrado, f.lstNoexisten.Items.Cast(Of String))
        Assert.Equal(antes & If(antes = "", "", vbLf) & $"{Registrado}{vbTab}Hola Ana{vbTab}{vbTab}0", Entorno.Leer("/enviados"))
        Assert.Contains("u8" & vbTab & "1", Entorno.Leer("/cargos").Split(CChar(vbLf)))
        Assert.Equal("49", f.tlblcredito.Text)
        Assert.Empty(Drivers().Except(abiertos))

        ' The first row back to no colour, only blank rows, and an image with the message as caption.
        Entorno.ClicDerecho(0)
        Entorno.EnUI(Sub()
                         f.SinColorToolStripMenuItem.PerformClick()
                         f.cbxSinEnviar.Checked = True
                     End Sub)
        Dim imagen = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".png")
        Using mapa As New Bitmap(32, 16)
            mapa.Save(imagen, Imaging.ImageFormat.Png)
        End Using
        Entorno.Clic(f.Button4)
        Entorno.ElegirArchivo(imagen)
        antes = Entorno.Leer("/enviados")
        Enviar()
        Assert.Equal({Color.Green, Color.Red, Color.Red}, Entorno.Colores())
        Assert.Equal(antes & vbLf & $"{Registrado}{vbTab}Hola Ana{vbTab}{Path.GetFileName(imagen)}{vbTab}{New FileInfo(imagen).Length}", Entorno.Leer("/enviados"))
        Assert.Equal("48", f.tlblcredito.Text)
    End Sub
End Class
