Imports System.IO

''' <summary>
''' Job 10 charges on the window's thread, because Descontar_Credito updates the credit label.
''' </summary>
Public Class CreditoTests
    <Fact>
    Public Sub Job10_CobroBajaElCreditoYReiniciaLaCuenta()
        Dim f = Entorno.Form
        Entorno.EnUI(Sub() f.tlblcredito.Text = "50")
        ' With the label at 50 and 12 sends still to charge, the charge should leave 50 − 12 = 38
        ' on the label and reset the shared count to 0.
        conteo_enviados = 12
        Entorno.EnUI(Sub() f.Descontar_Credito("u10", conteo_enviados))
        Assert.Equal("38", f.tlblcredito.Text)
        Assert.Equal(0, conteo_enviados)
        ' The stub server records each accepted charge as userid, a tab, then cantidad, so this
        ' charge must appear among the GET /cargos lines.
        Assert.Contains("u10" & vbTab & "12", Entorno.Leer("/cargos").Split(CChar(vbLf)))

        ' The service refuses a negative count (400): label and count stay as they were.
        conteo_enviados = 12
        ' The stub server parses cantidad with NumberStyles.None, so "-1" fails to parse and gets
        ' a 400.
        Entorno.EnUI(Sub() f.Descontar_Credito("u10", -1))
        Assert.Equal("38", f.tlblcredito.Text)
        Assert.Equal(12, conteo_enviados)
        ' The count is shared across the process, so it is reset here to keep it out of later
        ' tests.
        conteo_enviados = 0
    End Sub

    <Fact>
    Public Sub Job11_CerrarLaVentanaCobraLoQueQueda()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WhatmasWeb.Tests.exe")
        ' Runs the test assembly again under mono, with user u11 and a count of 7, in a separate
        ' process. Closing its window ends that process, which would end this test run if it
        ' happened here.
        Using hijo = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" u11 7") With {.UseShellExecute = False})
            Assert.True(hijo.WaitForExit(60000))
            ' An exit code of 0 within 60 seconds shows that the close handler finished and ended
            ' the process.
            Assert.Equal(0, hijo.ExitCode)
        End Using
        Assert.Contains("u11" & vbTab & "7", Entorno.Leer("/cargos").Split(CChar(vbLf)))
    End Sub
End Class
