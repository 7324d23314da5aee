''' <summary>
''' Checks the window Main opened in Entorno: its title and version label carry the assembly
''' version, the user label reads "prueba", the credit label first showed 50, and the tray icon is
''' visible.
''' </summary>
Public Class VentanaTests
    <Fact>
    Public Sub Job1_MainAbreLaVentanaConVersionUsuarioYCredito()
        Dim f = Entorno.Form
        Dim version = GetType(wsp_masivo).Assembly.GetName().Version.ToString()
        Assert.Equal("Envio Masivo WhatsApp - Talletia - Versión " & version, Entorno.EnUI(Function() f.Text))
        Assert.Equal(version, f.tslblversion.Text)
        Assert.Equal("prueba", f.tlblusuario.Text)
        Assert.Equal("50", Entorno.CreditoAlAbrir)
        Assert.True(f.NotifyIcon1.Visible)
    End Sub
End Class
