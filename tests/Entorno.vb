Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports OfficeOpenXml
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests run against, set up once: the stubs server on a free port of 127.0.0.1, the
''' program's outside addresses pointed at it (WhatmasWeb.local.config), the URL opener stand-in
''' with a recording xdg-open, Selenium Manager for this machine; then the window that Main opens,
''' with the user and credit that the tests give it. Also the user's side of its dialogs.
''' </summary>
Public NotInheritable Class Entorno
    Public Shared ReadOnly Puerto As Integer
    Public Shared ReadOnly Base As String
    Public Shared ReadOnly Abiertas As String
    Public Shared ReadOnly Raiz As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Public Shared Servidor As Stubs.Servidor
    Public Shared ReadOnly Form As wsp_masivo
    ''' <summary>The credit label as the window opened; later tests change it.</summary>
    Public Shared ReadOnly CreditoAlAbrir As String

    Shared Sub New()
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        Puerto = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
        Base = $"http://127.0.0.1:{Puerto}"
        File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WhatmasWeb.local.config"),
            $"<appSettings>
  <add key=""UrlCredito"" value=""{Base}/wsp_masivo/descuenta.php"" />
  <add key=""UrlPlantilla"" value=""{Base}/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx"" />
  <add key=""UrlWhatsApp"" value=""{Base}/"" />
</appSettings>")
        IniciarServidor()

        Dim urls = Path.Combine(Path.GetTempPath(), "whatmas-urls-" & Puerto)
        Directory.CreateDirectory(urls)
        Abiertas = Path.Combine(urls, "abiertas.txt")
        File.WriteAllText(Abiertas, "")
        File.WriteAllText(Path.Combine(urls, "xdg-open"), $"#!/bin/sh{vbLf}echo ""$1"" >> '{Abiertas}'{vbLf}")
        Ejecutar("sh", $"-c ""chmod +x '{urls}/xdg-open' && '{Raiz}/stubs/abrir-url' --poner '{urls}' '{Base}/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx' https://whatmas.talletia.example""")
        Environment.SetEnvironmentVariable("PATH", urls & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim arquitectura = If(RuntimeInformation.OSArchitecture = Architecture.Arm64, "arm64", "x64")
        Dim manager = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "runtimes", "linux-" & arquitectura, "native", "selenium-manager")
        Ejecutar("chmod", $"+x ""{manager}""")
        Environment.SetEnvironmentVariable("SE_MANAGER_PATH", manager)

        MEMORY_USUARIO = "prueba"
        MEMORY_USERID = "u1"
        MEMORY_CREDITO = 50
        Dim ventana = AbrirConMain()
        CreditoAlAbrir = CStr(ventana.Invoke(Function() ventana.tlblcredito.Text))
        Form = ventana
    End Sub

    Public Shared Sub IniciarServidor()
        Servidor = New Stubs.Servidor(Puerto)
        Servidor.Iniciar()
    End Sub

    ''' <summary>GETs a path of the stubs server.</summary>
    Public Shared Function Leer(ruta As String) As String
        Using cliente As New WebClient() With {.Encoding = Text.Encoding.UTF8}
            Return cliente.DownloadString(Base & ruta)
        End Using
    End Function

    Public Shared Sub Ejecutar(programa As String, argumentos As String)
        Using proceso = Process.Start(New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False})
            proceso.WaitForExit()
            If proceso.ExitCode <> 0 Then Throw New Exception($"{programa} {argumentos}: {proceso.ExitCode}")
        End Using
    End Sub

    ''' <summary>Runs on the window's thread and returns what it gives.</summary>
    Public Shared Function EnUI(Of T)(accion As Func(Of T)) As T
        Return CType(Form.Invoke(accion), T)
    End Function

    Public Shared Sub EnUI(accion As Action)
        Form.Invoke(accion)
    End Sub

    ''' <summary>Clicks as the user would, without waiting: the click may open a modal dialog.</summary>
    Public Shared Sub Clic(boton As Button)
        Form.BeginInvoke(New Action(AddressOf boton.PerformClick))
    End Sub

    ''' <summary>Writes an .xlsx whose rows are these cells (an empty row stays blank) and loads it with "Examinar Excel".</summary>
    Public Shared Sub CargarHoja(ParamArray filas As String()())
        ExcelPackage.LicenseContext = LicenseContext.Commercial
        Dim ruta = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xlsx")
        Using paquete As New ExcelPackage()
            Dim hoja = paquete.Workbook.Worksheets.Add("Hoja1")
            For fila = 0 To filas.Length - 1
                For columna = 0 To filas(fila).Length - 1
                    hoja.Cells(fila + 1, columna + 1).Value = filas(fila)(columna)
                Next
            Next
            paquete.SaveAs(New FileInfo(ruta))
        End Using
        Clic(Form.btnExcel)
        ElegirArchivo(ruta)
    End Sub

    ''' <summary>A right-click on a row of the grid, as the mouse gives it.</summary>
    Public Shared Sub ClicDerecho(fila As Integer)
        Dim args As New DataGridViewCellMouseEventArgs(0, fila, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        EnUI(Sub() GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.DataGridView1, {args}))
    End Sub

    ''' <summary>The grid's rows by colour, top down.</summary>
    Public Shared Function Colores() As Color()
        Return EnUI(Function() Form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.DefaultCellStyle.BackColor).ToArray())
    End Function

    Private Shared Function Dialogo(tipo As String) As Form
        Return Esperar(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = tipo AndAlso f.Visible))
    End Function

    ''' <summary>Waits for a message box, presses the button with that text and returns the message.</summary>
    Public Shared Function Responder(boton As String) As String
        Dim caja = Dialogo("MessageBoxForm")
        Return EnUI(Function()
                        Dim texto = CStr(caja.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(caja))
                        caja.Controls.OfType(Of Button).First(Function(b) b.Text = boton).PerformClick()
                        Return texto
                    End Function)
    End Function

    ''' <summary>Waits for the open-file dialog, types the path and presses Open.</summary>
    Public Shared Sub ElegirArchivo(ruta As String)
        Dim abrir = Dialogo("DialogForm")
        ' While it opens, the dialog may clear its box again: type until it closes.
        Do
            EnUI(Sub()
                     abrir.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = ruta
                     abrir.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                 End Sub)
            Thread.Sleep(200)
        Loop While EnUI(Function() abrir.Visible)
    End Sub
End Class

Public Module Espera
    ''' <summary>Starts wsp_masivo.Main on an STA thread and returns the window once it has loaded.</summary>
    Public Function AbrirConMain() As wsp_masivo
        Dim hilo As New Thread(AddressOf wsp_masivo.Main) With {.IsBackground = True}
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        Dim ventana = Esperar(Function() Application.OpenForms.OfType(Of wsp_masivo).FirstOrDefault(Function(f) f.IsHandleCreated))
        ' Its message loop answers only once Load has run.
        ventana.Invoke(New MethodInvoker(Sub()
                                         End Sub))
        Return ventana
    End Function

    Public Function Esperar(Of T As Class)(buscar As Func(Of T), Optional segundos As Integer = 30) As T
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do
            Dim hallado = buscar()
            If hallado IsNot Nothing Then Return hallado
            If DateTime.Now > limite Then Throw New TimeoutException("Nada llegó a tiempo")
            Thread.Sleep(100)
        Loop
    End Function
End Module
