Imports OpenQA.Selenium
Imports OpenQA.Selenium.Events
Imports OpenQA.Selenium.Interactions
Imports OpenQA.Selenium.Support.UI
Imports Newtonsoft.Json
Imports System.Net
Imports System.Net.Http
Imports System.IO
Imports WebDriverManager
Imports WebDriverManager.DriverConfigs
Imports WebDriverManager.DriverConfigs.Impl
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Chromium
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


Imports System.Threading
Imports WebDriverManager.Helpers
Imports System.Net.Sockets
Imports OfficeOpenXml


''' <summary>
''' The main window: it loads a contact list from a spreadsheet, runs the send on a worker thread
''' and shows the state of each row by its BackColor. Green means sent and red means failed or
''' skipped. The send loop, the "Solo enviar en blanco" option, the context menu and the delete-sent
''' button all read or write that color, so it is the only per-row status record.
''' </summary>
Public Class wsp_masivo
    ''' <summary>
    ''' Holds the thread running EnviarMensajes. Button2 refuses a second start while it IsAlive,
    ''' and Button5 aborts it.
    ''' </summary>
    Private envioThread As Thread = Nothing
    ''' <summary>
    ''' Button2 sets it False and Button5 sets it True. The loop checks it once per row, before
    ''' reading cells, so a row already being sent runs to its end unless the thread is aborted.
    ''' </summary>
    Private detenerEnvio As Boolean = False
    ''' <summary>
    ''' Stays Nothing until the first send. EnviarMensajes builds a browser only when this is
    ''' Nothing, so a later run reuses the open session. It is cleared after a finished run, on any
    ''' error in the worker, and by Button5.
    ''' </summary>
    Private driver As ChromeDriver = Nothing

    <STAThread>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New wsp_masivo())
    End Sub

    ''' <summary>
    ''' Calls from the worker are sent to the UI thread, because Clipboard needs an STA thread and a
    ''' new Thread defaults to MTA. Invoke waits until the text is set, so the Ctrl+V that follows
    ''' pastes this row's message.
    ''' </summary>
    Private Sub EstablecerTextoEnClipboard(ByVal texto As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf EstablecerTextoEnClipboard), texto)
            Return
        End If
        Clipboard.SetText(texto)
    End Sub

    ''' <summary>
    ''' Lets the worker add a not-found number to lstNoexisten; Invoke runs the add on the UI
    ''' thread.
    ''' </summary>
    Private Sub AgregarItemALstNoexisten(ByVal texto As String)
        ' Verificar si se requiere invocar en el hilo principal
        If lstNoexisten.InvokeRequired Then
            lstNoexisten.Invoke(Sub() lstNoexisten.Items.Add(texto))
            Return
        End If

        lstNoexisten.Items.Add(texto)
    End Sub

    ''' <summary>
    ''' Checks run in this order: a media path if CheckBox1 is ticked, the user's confirmation, no
    ''' live worker, at least one row, then enough credit. Only then does it start a new worker
    ''' thread.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Logger.LogError("Inicio Envio")
        If CheckBox1.Checked Then
            If txtImagen.Text.Trim() = "" Then
                MessageBox.Show("Si va enviar imagen examine una imagen.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
        Dim result As DialogResult = MessageBox.Show("¿Estás seguro de que deseas iniciar el envío masivo?", "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then
            ' Validar si ya hay un hilo en ejecución
            If envioThread IsNot Nothing AndAlso envioThread.IsAlive Then
                MessageBox.Show("El envío masivo ya está en curso.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            conteo_enviados = 0

            If DataGridView1.Rows.Count = 0 Then
                MsgBox("No hay información cargada..")
            Else
                ' Val reads the leading number of each label and gives 0 for non-numeric text.
                ' With credit 10 and total 12 the run is refused. lbltotal counts every row,
                ' including green or red rows that cbxSinEnviar would skip.
                If (Val(tlblcredito.Text) < Val(lbltotal.Text)) Then
                    MsgBox("No tienes crédito suficiente para ejecutar el envío masivo, escriba a www.talletia.example.")
                Else
                    If Val(tlblcredito.Text) < 0 Then
                        MsgBox("No tienes crédito suficiente para ejecutar el envío masivo, escriba a www.talletia.example.")
                    Else
                        ' Establecer la bandera de detención en falso
                        detenerEnvio = False
                        ' Descontar_Credito or Button5 later swap these two back.
                        Button5.Enabled = True
                        Button2.Enabled = False
                        ' Crear un nuevo hilo para ejecutar EnviarMensajes
                        envioThread = New Thread(AddressOf EnviarMensajes)
                        envioThread.Start()
                    End If
                End If


            End If
        End If
    End Sub


    Private filaSeleccionada As DataGridViewRow

    ''' <summary>
    ''' Right-click selects the row under the pointer and remembers it, so the context menu items
    ''' act on that row and not on an older selection.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Verificar si se hizo clic derecho y obtener la fila correspondiente
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            DataGridView1.ClearSelection() ' Limpiar selección anterior si es necesario
            DataGridView1.Rows(e.RowIndex).Selected = True ' Seleccionar la fila
            filaSeleccionada = DataGridView1.Rows(e.RowIndex) ' Guardar referencia a la fila seleccionada
        End If
    End Sub

    ''' <summary>
    ''' Green rows are skipped when cbxSinEnviar is checked and are removed by
    ''' btnEliminarYaenviados.
    ''' </summary>
    Private Sub VerdeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerdeToolStripMenuItem.Click
        ' Verificar si se tiene una fila seleccionada
        If filaSeleccionada IsNot Nothing Then
            filaSeleccionada.DefaultCellStyle.BackColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Red rows are skipped only when cbxSinEnviar is checked; they are not removed by
    ''' btnEliminarYaenviados.
    ''' </summary>
    Private Sub RojoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RojoToolStripMenuItem.Click
        ' Verificar si se tiene una fila seleccionada
        If filaSeleccionada IsNot Nothing Then
            filaSeleccionada.DefaultCellStyle.BackColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' White is neither green nor red, so the next run sends this row again. A row that was never
    ''' colored has an empty BackColor, which passes the same check.
    ''' </summary>
    Private Sub SinColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SinColorToolStripMenuItem.Click
        ' Verificar si se tiene una fila seleccionada
        If filaSeleccionada IsNot Nothing Then
            filaSeleccionada.DefaultCellStyle.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Quitting the driver ends the browser and its driver process along with the window.
    ''' </summary>
    Private Sub wsp_masivo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cerrar el navegador abierto antes de salir
        If driver IsNot Nothing Then
            driver.Quit()
        End If
    End Sub
    ''' <summary>
    ''' tlblcredito gets the starting credit. Button2 compares against it, and Descontar_Credito
    ''' subtracts from it after each successful report.
    ''' </summary>
    Private Sub wsp_masivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Configurar el texto del título del formulario incluyendo la versión
        Dim appVersion As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        Me.Text = $"Envio Masivo WhatsApp - Talletia - Versión {appVersion}"
        Button5.Enabled = False
        lblversion.Text = appVersion
        tslblversion.Text = appVersion
        tlblusuario.Text = MEMORY_USUARIO
        tlblcredito.Text = MEMORY_CREDITO

        ' Hacer visible el icono de la notificación
        NotifyIcon1.Visible = True
    End Sub

    Private Sub imgwsp_Click(sender As Object, e As EventArgs) Handles imgwsp.Click

    End Sub

    ''' <summary>
    ''' Reports whatever conteo_enviados still holds; a successful earlier report has already zeroed
    ''' it. End then stops the whole process, including a running worker.
    ''' </summary>
    Private Sub wsp_masivo_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Descontar_Credito(MEMORY_USERID, conteo_enviados)
        End

    End Sub

    ''' <summary>
    ''' Stores the chosen path in txtImagen, which the send loop uploads for every row. Images also
    ''' get a preview and their pixel size, while videos only tick CheckBox1.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' IMAGEN
        Dim dlgAbrir As New OpenFileDialog()
        dlgAbrir.Filter = "Archivos de Imagen y Video (*.xbm; *.tif; *.tiff; *.jfif; *.ico; *.gif; *.svg; *.webp; *.svgz; *.jpg; *.jpeg; *.bmp; *.png; *.pjp; *.apng; *.pjpeg; *.avi; *.m4v; *.mp4; *.3gpp; *.mov)|*.xbm;*.tif;*.tiff;*.jfif;*.ico;*.gif;*.svg;*.webp;*.svgz;*.jpg;*.jpeg;*.bmp;*.png;*.pjp;*.apng;*.pjpeg;*.avi;*.m4v;*.mp4;*.3gpp;*.mov"
        dlgAbrir.Title = "Selecciona un archivo de Imagen o Video"

        If dlgAbrir.ShowDialog() = DialogResult.OK Then
            Dim archivoPath As String = dlgAbrir.FileName
            txtImagen.Text = archivoPath

            If IsImageFile(archivoPath) Then
                ' Image.FromFile keeps the file open while the image lives. Each call loads a
                ' separate Image object; the ones shown before are released once replaced.
                Dim anteriores As Image() = {imgwsp.Image, imgprevia.Image}
                imgwsp.Image = Image.FromFile(archivoPath)
                imgprevia.Image = Image.FromFile(archivoPath)
                For Each anterior As Image In anteriores
                    anterior?.Dispose()
                Next

                Dim imagen As Image = imgwsp.Image

                If imagen IsNot Nothing Then
                    Dim anchoImagen As Integer = imagen.Width
                    Dim altoImagen As Integer = imagen.Height

                    ' Pixel size goes to the hidden width and height boxes; e.g. a 640×480 picture
                    ' writes "640" and "480".
                    txtwidthimagen.Text = anchoImagen.ToString()
                    txtheightimagen.Text = altoImagen.ToString()
                    CheckBox1.Checked = True
                Else
                    MessageBox.Show("No hay ninguna imagen cargada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            ElseIf IsVideoFile(archivoPath) Then
                CheckBox1.Checked = True
            Else
                MessageBox.Show("El archivo seleccionado no es una imagen ni un video válido.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub


    ''' <summary>
    ''' The match ignores case because of ToLower. A path with no extension yields an empty
    ''' extension and matches nothing.
    ''' </summary>
    Private Function IsImageFile(filePath As String) As Boolean
        Dim imageExtensions As String() = {".xbm", ".tif", ".tiff", ".jfif", ".ico", ".gif", ".svg", ".webp", ".svgz", ".jpg", ".jpeg", ".bmp", ".png", ".pjp", ".apng", ".pjpeg"}
        Dim fileExtension As String = Path.GetExtension(filePath).ToLower()
        Return imageExtensions.Contains(fileExtension)
    End Function

    ''' <summary>
    ''' The same rule for video. Any file that fails both checks is rejected by Button4 with an
    ''' error box.
    ''' </summary>
    Private Function IsVideoFile(filePath As String) As Boolean
        ' Verificar si el archivo es un video basado en la extensión del archivo
        Dim videoExtensions As String() = {".avi", ".m4v", ".mp4", ".3gpp", ".mov"}
        Dim fileExtension As String = Path.GetExtension(filePath).ToLower()
        Return videoExtensions.Contains(fileExtension)
    End Function

    Private Sub ToolStripStatusLabel1_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub

    ''' <summary>
    ''' Order matters here. The flag and buttons are set first, then the count so far is charged,
    ''' and only then is the worker aborted. A row in the middle of sending when Abort lands is not
    ''' counted.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        detenerEnvio = True ' Establecer la bandera de detención en verdadero
        Button5.Enabled = False
        Button2.Enabled = True


        Descontar_Credito(MEMORY_USERID, conteo_enviados)
        ' Abort raises ThreadAbortException in the worker. Its outer Catch quits the browser and
        ' clears driver, and the exception is re-raised when that Catch ends. Join waits for that.
        envioThread.Abort()
        envioThread.Join()
        ' Clearing the reference makes the next Start build a new ChromeDriver through
        ' ConfigurarDriver.
        driver = Nothing

    End Sub

    ''' <summary>
    ''' Opens the template in the default browser and also downloads it into the current working
    ''' directory under a fixed file name. Any failure only shows a retry message.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Try
            ' URL del archivo en el servidor
            Dim url As String = System.Configuration.ConfigurationManager.AppSettings("UrlPlantilla")

            ' Abrir el archivo desde el servidor
            System.Diagnostics.Process.Start(url)

            ' Descargar el archivo directamente

            Dim clienteWeb As New WebClient()
            clienteWeb.DownloadFile(url, "EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx")

        Catch ex As Exception
            ' Manejar el error
            MsgBox("Vuelve a intentarlo o ingresa a www.talletia.example")
        End Try
    End Sub

    ''' <summary>
    ''' Column 2 holds the message text, the same index EnviarMensajes reads, so the label previews
    ''' what that row will send.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Asegurarse de que se hizo clic en una celda válida
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            ' Obtener el valor de la celda
            Dim valorCelda As String = DataGridView1.Rows(e.RowIndex).Cells(2).Value.ToString()

            ' Mostrar el valor de la celda en el Label
            lblPrevia.Text = valorCelda
        End If
    End Sub

    Private Sub wsp_masivo_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

    ''' <summary>
    ''' Control characters pass so Backspace still works; any other non-digit key is dropped.
    ''' </summary>
    Private Sub txtheightimagen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtheightimagen.KeyPress
        ' Permitir solo números en el campo de texto
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            ' Marcar el evento como manejado para que el carácter no sea ingresado
            e.Handled = True
        End If
    End Sub

    Private Sub txtwidthimagen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtwidthimagen.KeyPress
        ' Permitir solo números en el campo de texto
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            ' Marcar el evento como manejado para que el carácter no sea ingresado
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps lbltotal equal to the grid row count after removals, because Button2 checks credit
    ''' against that label.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        lbltotal.Text = DataGridView1.Rows.Count.ToString()
    End Sub

    ''' <summary>
    ''' Connecting to the fixed local port counts as running. A SocketException means nothing is
    ''' listening, and the client is closed right after a successful connect.
    ''' </summary>
    Public Function IsChromeDriverRunning() As Boolean
        Dim isRunning As Boolean = False
        Dim chromeDriverPort As Integer = 9515

        Try
            Dim clienteTcp As New TcpClient()
            clienteTcp.Connect("127.0.0.1", chromeDriverPort)
            isRunning = True
            clienteTcp.Close()
        Catch ex As SocketException
            isRunning = False
        End Try

        Return isRunning
    End Function

    ''' <summary>
    ''' WebDriverManager fetches a driver matching the latest resolved version, then Chrome starts
    ''' with a fixed user-data-dir and profile. That keeps the web client's login between runs.
    ''' Chrome cannot open the same profile twice, so an open window on it makes this fail. The
    ''' error is logged, shown, and rethrown so EnviarMensajes ends the run.
    ''' </summary>
    Private Sub ConfigurarDriver()

        Try
            ' Configurar y descargar automáticamente el ChromeDriver
            Dim gestorDriver As New DriverManager()
            gestorDriver.SetUpDriver(New ChromeConfig, VersionResolveStrategy.Latest, Architecture.Auto)

            ' Configurar opciones de Chrome
            Dim options As New ChromeOptions()
            options.AddArgument("--disable-gpu")
            options.AddArgument("--window-size=1220,780")
            options.AddArgument("--user-data-dir=C:\whatmas")
            options.AddArgument("--profile-directory=perfil1")
            options.AddArgument("--start-maximized")


            ' Configurar servicio ChromeDriver
            Dim service As ChromeDriverService = ChromeDriverService.CreateDefaultService()
            ' Hides the driver's console window.
            service.HideCommandPromptWindow = True


            ' Crear el driver
            driver = New ChromeDriver(service, options)
        Catch ex As Exception
            Logger.LogError("Error al configurar ChromeDriver: " & ex.Message)
            MsgBox("Cierre las ventanas de navegación o revise la versión de su navegador Chrome.")
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Worker body. It opens the browser if needed, waits for login, then for each row: the
    ''' new-chat shortcut, typing the number, the not-found check, Enter, the message box, the
    ''' clipboard paste with or without an attachment, and send. After the loop it charges the
    ''' credits, notifies the user and closes the browser.
    ''' </summary>
    Private Sub EnviarMensajes()
        Logger.LogError("Comenzo envio de mensajes Envio")

        Try


            If driver Is Nothing Then
                ConfigurarDriver()
                driver.Navigate().GoToUrl(System.Configuration.ConfigurationManager.AppSettings("UrlWhatsApp"))
            End If

            ' Esperar a que WhatsApp Web cargue y desaparezca el elemento de inicio de sesión
            Dim sesionIniciada As Boolean = False
            ' FindElement throws NoSuchElementException while no editable element exists, so the
            ' loop sleeps 5 s and retries with no limit. Any other exception goes to the outer
            ' Catch.
            While sesionIniciada = False
                Try
                    ' Verificar si el elemento de secundario existe
                    Dim whatsappWebMain As IWebElement = driver.FindElement(By.CssSelector("[contenteditable='true']"))
                    If whatsappWebMain IsNot Nothing Then
                        ' Si el elemento se encuentra, significa que se inició sesión
                        sesionIniciada = True
                        Console.WriteLine("Has iniciado sesión en WhatsApp Web.")
                    End If
                Catch ex As NoSuchElementException
                    ' Si el elemento no se encuentra, esperar un tiempo antes de verificar nuevamente
                    Console.WriteLine("Esperando que se inicie sesión en WhatsApp Web...")
                    Thread.Sleep(TimeSpan.FromSeconds(5))
                End Try
            End While


            ' Read once before the loop, so changing nudTiempo mid-run has no effect. The designer
            ' limits it to 5–160 seconds.
            Dim tiempoEspera As Integer = Convert.ToInt32(nudTiempo.Value)
            ' Esperar 3 segundos antes de buscar otro contacto
            Thread.Sleep(TimeSpan.FromSeconds(3))
            ' The rows are copied on the window's thread, so btnEliminarYaenviados may remove rows
            ' meanwhile without ending or shifting the loop; a row removed by then is not sent.
            For Each row As DataGridViewRow In Me.Invoke(Function() DataGridView1.Rows.Cast(Of DataGridViewRow)().ToArray())
                If Not Me.Invoke(Function() DataGridView1.Rows.Contains(row)) Then Continue For
                ' With cbxSinEnviar checked, green and red rows are skipped even before the stop
                ' flag is read. Unchecked, every row is sent again.
                If row.DefaultCellStyle.BackColor = Color.Green Or row.DefaultCellStyle.BackColor = Color.Red Then
                    If (cbxSinEnviar.Checked = True) Then

                        Continue For
                    End If
                End If

                If detenerEnvio Then
                    Exit For ' Salir del bucle si se ha solicitado detener el envío
                End If


                ' Column 0 is the number, digits only after btnExcel, and column 2 is the message;
                ' column 1 is not read here. A cell whose Value is Nothing throws here, and that
                ' reaches the outer Catch, which ends the run.
                Dim numero As String = row.Cells(0).Value.ToString().Trim()
                Dim mensaje As String = row.Cells(2).Value.ToString().Trim()

                ' Rows with a blank number or message turn red without any browser action. They
                ' are not counted and not added to lstNoexisten.
                If (numero = "") Then
                    Me.Invoke(Sub() row.DefaultCellStyle.BackColor = System.Drawing.Color.Red)
                ElseIf mensaje = "" Then
                    Me.Invoke(Sub() row.DefaultCellStyle.BackColor = System.Drawing.Color.Red)
                Else
                    Try
                        Dim acciones As New Actions(driver)
                        ' Presionar CTRL+ALT+N para buscar
                        acciones.KeyDown(Keys.Control).KeyDown(Keys.Alt).SendKeys("n").KeyUp(Keys.Control).KeyUp(Keys.Alt).Perform()
                        Thread.Sleep(TimeSpan.FromSeconds(1))


                        ' Buscar el elemento de barra de búsqueda
                        Dim searchBar As IWebElement = driver.FindElement(By.CssSelector("div[contenteditable='true']"))
                        searchBar.Click()
                        Thread.Sleep(TimeSpan.FromSeconds(1))


                        searchBar.SendKeys(numero)  ' Ingresar el número de teléfono
                        Thread.Sleep(TimeSpan.FromSeconds(1))

                        Try
                            ' If this element is present after typing, the number is treated as
                            ' not found. The row turns red, the number is listed, and Continue For
                            ' moves on without pressing Enter. Its absence throws, which means the
                            ' number was found.
                            Dim elementExiste = driver.FindElement(By.XPath("//*[@id='app']/div/div[3]/div/div[2]/div[1]/span/div/span/div/div[2]//span[@class='_ao3e']"))
                            Console.WriteLine("si no encontro el numero .")
                            Me.Invoke(Sub() row.DefaultCellStyle.BackColor = System.Drawing.Color.Red)
                            AgregarItemALstNoexisten(numero)


                            Continue For
                        Catch ex As NoSuchElementException
                            Logger.LogError("NUMERO OK" & numero)

                        End Try

                        ' Seleccionar el chat
                        Console.WriteLine("Listo para enviar  mensaje a: " & row.Cells(0).Value.ToString())
                        Thread.Sleep(TimeSpan.FromSeconds(1))

                        ' Seleccionar el chat con Enter
                        searchBar.SendKeys(Keys.Enter)
                        Thread.Sleep(TimeSpan.FromSeconds(1))

                        ' Seleccionar la caja de texto del chat
                        Dim LimpiaTexto As IWebElement = driver.FindElement(By.XPath("(//div[@role='textbox'])[2]"))
                        LimpiaTexto.Click()

                        EstablecerTextoEnClipboard(mensaje)
                        Thread.Sleep(TimeSpan.FromSeconds(1))


                        ' Adjuntar la imagen o el video con el mensaje como descripción
                        If CheckBox1.CheckState <> CheckState.Unchecked Then
                            ' Esperar a que aparezcan las opciones de adjuntos
                            Dim clipBtn As IWebElement = driver.FindElement(By.XPath("//span[@data-icon='plus']"))
                            clipBtn.Click()

                            Thread.Sleep(TimeSpan.FromSeconds(2))

                            Dim imageInput As IWebElement = driver.FindElement(By.XPath("(//li[contains(@class, '_aj-r _aj-q _aj-_ _ak_v')])[2]")).FindElement(By.XPath(".//input[@accept='image/*,video/mp4,video/3gpp,video/quicktime' and @multiple='' and @type='file' and @style='display: none;']"))
                            'Seteamos la ruta al archivo que vamos a adjuntar
                            Dim rutaImagen As String = txtImagen.Text
                            ' SendKeys on a file input sets its file without a dialog. The path is
                            ' taken as typed in txtImagen, so editing that box changes what is
                            ' sent.
                            imageInput.SendKeys(rutaImagen)

                            Thread.Sleep(TimeSpan.FromSeconds(2))
                            ' Seleccionar la caja de descripción del adjunto
                            Dim descripcionbox As IWebElement = driver.FindElement(By.XPath("//div[contains(@class, 'copyable-area')]//div[@contenteditable='true']"))
                            descripcionbox.Click()

                            Thread.Sleep(TimeSpan.FromSeconds(3))
                            ' Pegar el mensaje (ctrl+v)

                            acciones.KeyDown(Keys.Control).SendKeys("v").KeyUp(Keys.Control).Perform()

                            Thread.Sleep(TimeSpan.FromSeconds(2))

                            Dim sndbtn2 As IWebElement = driver.FindElement(By.XPath("//div[contains(@class, 'copyable-area')]//span[@data-icon='send']"))
                            sndbtn2.Click()
                            Thread.Sleep(TimeSpan.FromSeconds(1))
                        Else
                            ' Pegar el mensaje (ctrl+v) y enviar solo texto
                            acciones.KeyDown(Keys.Control).SendKeys("v").KeyUp(Keys.Control).Perform()
                            Thread.Sleep(TimeSpan.FromSeconds(2))
                            Dim sndbtn2 As IWebElement = driver.FindElement(By.CssSelector("button[aria-label='Enviar']"))
                            sndbtn2.Click()
                            Thread.Sleep(TimeSpan.FromSeconds(1))
                        End If

                        ' A row is marked green and counted only after the send click returned
                        ' without an exception, the colour on the window's thread. The count is what
                        ' Descontar_Credito charges.
                        Me.Invoke(Sub() row.DefaultCellStyle.BackColor = System.Drawing.Color.Green)
                        conteo_enviados = conteo_enviados + 1
                        ' Esperar 1 segundo antes de buscar otro contacto
                        Thread.Sleep(TimeSpan.FromSeconds(1))
                        ' Esperar el tiempo configurado por el usuario en segundos
                        Thread.Sleep(TimeSpan.FromSeconds(tiempoEspera))


                        ' The number read before: a sent row may be deleted during the wait.
                        Console.WriteLine("Enviando mensaje a: " & numero)

                    Catch ex As WebDriverException
                        driver.Quit()
                        Logger.LogError("Error se encontro navegador abierto:" + ex.Message)

                        MessageBox.Show("Error en navegador, se encuentra cerrado, vuelva a intentar.")

                        Exit For ' Salir del bucle si ocurre una excepción de WebDriverException
                    End Try
                End If

            Next


            ' Runs after the loop ends normally, on stop or after a WebDriverException. The
            ' browser is quit only after Console.ReadLine returns.
            Descontar_Credito(MEMORY_USERID, conteo_enviados)
            NotifyIcon1.ShowBalloonTip(3000, "Notificación", "El envio masivo de WhatsApp termino con exito.", ToolTipIcon.Info)
            SetControlBox(True)
            Console.WriteLine("Presiona enter para cerrar el navegador...")
            Console.ReadLine()
            driver.Quit()
            driver = Nothing
            ' Invoked because this runs on the worker thread.
            SetButton5Enabled(False)

        Catch ex As Exception
            ' The browser holds the fixed profile, so it is closed before the reference is dropped.
            If driver IsNot Nothing Then driver.Quit()
            driver = Nothing
            Logger.LogError("error envio: " + ex.Message)
        End Try
    End Sub


    Private Sub SetControlBox(ByVal valor As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() Me.ControlBox = valor)
        Else
            Me.ControlBox = valor
        End If
    End Sub


    ''' <summary>
    ''' Sends a GET with userid and cantidad in the query string and blocks on .Result. On success
    ''' it subtracts cantidad from the credit label on the UI thread; credit 50 and cantidad 12
    ''' leave 38. On a failed status it only logs, and conteo_enviados keeps its value so a later
    ''' call charges it again. Network errors surface to the caller wrapped in AggregateException.
    ''' </summary>
    Public Sub Descontar_Credito(ByVal userid As String, ByVal cantidad As Integer)
        Dim url As String = System.Configuration.ConfigurationManager.AppSettings("UrlCredito")

        Console.WriteLine("Descontando credito: " & cantidad & " Usuario: " & userid)


        ' Construir los parámetros de consulta (query parameters) con los valores de las variables
        Dim queryParameters As String = $"?userid={userid}&cantidad={cantidad}"

        ' Crear una instancia de HttpClient
        Using clienteHttp As New HttpClient()
            ' Realizar la solicitud GET al servidor con los parámetros de consulta
            Dim response As HttpResponseMessage = clienteHttp.GetAsync(url & queryParameters).Result

            ' Verificar el código de estado de la respuesta
            If response.IsSuccessStatusCode Then
                ' Leer el contenido de la respuesta
                Dim responseContent As String = response.Content.ReadAsStringAsync().Result

                ' Asegurarse de que el identificador de ventana ya haya sido creado

                If Me.IsHandleCreated Then
                    ' Invoke waits until the UI work is done. When called from the UI thread, as
                    ' Button5 and Closed do, the delegate runs directly.
                    Me.Invoke(Sub()
                                  ' Actualizar los controles aquí sin requerir InvokeRequired

                                  tlblcredito.Text = Val(tlblcredito.Text) - cantidad
                                  Button2.Enabled = True
                                  Button5.Enabled = False
                                  ' This is the only place the count is zeroed, after the service
                                  ' confirmed the charge.
                                  conteo_enviados = 0
                              End Sub)
                Else
                    ' Manejar el caso en el que el identificador de ventana aún no se ha creado
                    Console.WriteLine("El identificador de ventana aún no está creado.")
                End If


                Console.WriteLine("Reset y Descontando credito: " & cantidad & " Usuario: " & userid)
            Else
                ' Manejar el error de la solicitud
                Console.WriteLine("Error en la solicitud: " & CInt(response.StatusCode))
            End If
        End Using
    End Sub
    Private Sub SetButton5Enabled(valor As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() Button5.Enabled = valor)
        Else
            Button5.Enabled = valor
        End If
    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click

    End Sub

    Private Sub ToolStripStatusLabel5_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel5.Click
        Process.Start("https://whatmas.talletia.example")
    End Sub

    Private Sub tslblversion_Click(sender As Object, e As EventArgs) Handles tslblversion.Click

    End Sub

    ''' <summary>
    ''' Reads the first worksheet. Row 1 becomes column names, and each later row with at least one
    ''' non-blank cell becomes a data row. Cells are stored as their displayed Text. Repeated header
    ''' names make Columns.Add throw, and that error, like any other, is shown in a message box.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        ' Crear un OpenFileDialog
        Dim dlgAbrir As New OpenFileDialog()
        dlgAbrir.Filter = "Archivos de Excel (*.xlsx)|*.xlsx"
        dlgAbrir.Title = "Selecciona un archivo de Excel"

        ' Mostrar el cuadro de diálogo y obtener la ruta seleccionada
        If dlgAbrir.ShowDialog() = DialogResult.OK Then
            Dim archivoPath As String = dlgAbrir.FileName

            Try
                ' Abrir el archivo de Excel
                ExcelPackage.LicenseContext = LicenseContext.Commercial
                Dim tablaDatos As New DataTable()

                Using package As New ExcelPackage(New FileInfo(archivoPath))
                    Dim hojaExcel As ExcelWorksheet = package.Workbook.Worksheets(0) ' Suponiendo que la primera hoja es la que se va a leer

                    ' Obtener el rango de datos utilizados en la hoja
                    Dim numFilas As Integer = hojaExcel.Dimension.End.Row
                    Dim numColumnas As Integer = hojaExcel.Dimension.End.Column

                    ' Agregar columnas al DataTable
                    For col As Integer = 1 To numColumnas
                        tablaDatos.Columns.Add(hojaExcel.Cells(1, col).Text)
                    Next

                    ' Agregar datos al DataTable
                    For row As Integer = 2 To numFilas
                        ' Verificar si todas las celdas de la fila están vacías
                        Dim filaVacia As Boolean = True
                        For col As Integer = 1 To numColumnas
                            If hojaExcel.Cells(row, col).Text.Trim() <> String.Empty Then
                                filaVacia = False
                                Exit For ' Salir del bucle si se encuentra un valor no vacío
                            End If
                        Next

                        ' Agregar la fila al DataTable solo si no está vacía
                        If filaVacia = False Then
                            Dim filaDatos As DataRow = tablaDatos.NewRow()
                            For col As Integer = 1 To numColumnas
                                ' Sheet column order is kept, so the number must sit in the first
                                ' column and the message in the third.
                                filaDatos(col - 1) = hojaExcel.Cells(row, col).Text
                            Next
                            tablaDatos.Rows.Add(filaDatos)
                        End If
                    Next
                End Using

                ' Asignar el DataTable al DataGridView
                DataGridView1.DataSource = tablaDatos


                ' Dejar solo los dígitos del número
                For Each row As DataGridViewRow In DataGridView1.Rows
                    Dim celdaNumero = row.Cells(0)
                    If celdaNumero.Value IsNot Nothing AndAlso TypeOf celdaNumero.Value Is String Then
                        Dim numero As String = CType(celdaNumero.Value, String)
                        Dim resultado = New String(numero.Where(Function(c) Char.IsDigit(c)).ToArray())
                        celdaNumero.Value = resultado
                    End If
                Next

                ' Counts only the rows kept after blank rows were skipped.
                lbltotal.Text = tablaDatos.Rows.Count.ToString()

            Catch ex As Exception
                ' Manejar cualquier excepción que ocurra al leer el archivo
                MessageBox.Show("Error al leer el archivo de Excel: " & ex.Message)
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Removing from the last index down keeps the indexes still to visit valid. With rows 0–4 and
    ''' rows 1 and 3 green, i goes 4, 3 (removed), 2, 1 (removed), 0. Each removal fires
    ''' RowsRemoved, which refreshes lbltotal.
    ''' </summary>
    Private Sub btnEliminarYaenviados_Click(sender As Object, e As EventArgs) Handles btnEliminarYaenviados.Click
        ' Eliminar las filas con fondo verde del DataGridView
        For i As Integer = DataGridView1.Rows.Count - 1 To 0 Step -1
            If DataGridView1.Rows(i).DefaultCellStyle.BackColor = Color.Green Then
                ' The row goes through its bound DataRowView: Mono's Rows.RemoveAt on a bound grid
                ' removes the wrong row and drops the other rows' colours.
                CType(DataGridView1.Rows(i).DataBoundItem, DataRowView).Delete()
            End If
        Next
    End Sub
End Class
