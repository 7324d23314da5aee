Imports System.Net
Imports System.IO

Public Class EnlacesTests
    <Fact>
    Public Sub Job3_PlantillaSeAbreYSeDescargaAlaCarpetaDeTrabajo()
        Dim f = Entorno.Form
        Dim carpeta = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim antes = Environment.CurrentDirectory
        ' The download lands in the current directory, so the test switches to a fresh temporary
        ' folder and puts the old one back in Finally.
        Environment.CurrentDirectory = carpeta
        Try
            Dim url = Entorno.Base & "/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx"
            Entorno.EnUI(Sub() f.Button3.PerformClick())
            Assert.Equal(New WebClient().DownloadData(url), File.ReadAllBytes(Path.Combine(carpeta, "EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx")))
            ' The recording xdg-open appends each URL it is given to Abiertas, so the URL
            ' appearing there proves the template was also opened.
            Esperar(Function() If(File.ReadAllLines(Entorno.Abiertas).Contains(url), "", Nothing))

            ' With the server stopped the download fails. Clic does not wait, because the failure
            ' shows a modal box.
            Entorno.Servidor.Detener()
            Entorno.Clic(f.Button3)
            Assert.StartsWith("Vuelve a intentarlo", Entorno.Responder("OK"))
        Finally
            Environment.CurrentDirectory = antes
            ' Restarts the stub server on the same port for the tests that follow.
            Entorno.IniciarServidor()
        End Try
    End Sub

    <Fact>
    Public Sub Job12_EnlaceAbreLaPaginaDelProducto()
        Entorno.EnUI(Sub() Entorno.Form.ToolStripStatusLabel5.PerformClick())
        Esperar(Function() If(File.ReadAllLines(Entorno.Abiertas).Contains("https://whatmas.talletia.example"), "", Nothing))
    End Sub
End Class
