Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>Jobs 2, 4, 5, 6, 7 and 13: the sheet, the media file, the preview, row colours, IsChromeDriverRunning.</summary>
Public Class HojaTests
    Private ReadOnly f As wsp_masivo = Entorno.Form

    ''' <summary>
    ''' Returns one column of every grid row as strings, read on the window's thread; CStr turns an
    ''' empty cell into Nothing.
    ''' </summary>
    Private Function Celdas(columna As Integer) As String()
        Return Entorno.EnUI(Function() f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(columna).Value)).ToArray())
    End Function

    ''' <summary>
    ''' Only builds a unique temporary path; the caller writes the file.
    ''' </summary>
    Private Shared Function Archivo(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & extension)
    End Function

    <Fact>
    Public Sub Job2_ExaminarExcelSaltaFilasEnBlancoYDejaSoloDigitos()
        ' The empty array becomes a blank sheet row. The grid should skip it and keep only digits:
        ' "+51 987-654-321" becomes "51987654321", so two rows remain.
        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"}, {"+51 987-654-321", "Ana", "Hola"}, {}, {"51 900 000 001", "Beto", "Chau"})
        Assert.Equal({"51987654321", "51900000001"}, Celdas(0))
        Assert.Equal("2", f.lbltotal.Text)

        ' Two equal column names: an error box, and the grid as it was.
        Entorno.CargarHoja({"NUMERO", "NUMERO"}, {"1", "2"})
        ' A sheet with two columns both named NUMERO fails to load. The error box appears and the
        ' grid keeps the two rows from before.
        Assert.StartsWith("Error al leer el archivo de Excel: ", Entorno.Responder("OK"))
        Assert.Equal({"51987654321", "51900000001"}, Celdas(0))
    End Sub

    <Fact>
    Public Sub Job4_ExaminarMediaSegunElTipoDeArchivo()
        Dim imagen = Archivo(".png")
        ' A 40×30 image, so its size can be checked in both previews and in the width and height
        ' boxes.
        Using mapa As New Bitmap(40, 30)
            mapa.Save(imagen, Imaging.ImageFormat.Png)
        End Using
        ' The checkbox is cleared first, so the later assert shows that picking media is what
        ' ticks it.
        Entorno.EnUI(Sub() f.CheckBox1.Checked = False)
        Entorno.Clic(f.Button4)
        Entorno.ElegirArchivo(imagen)
        Entorno.EnUI(Sub()
                         Assert.Equal(imagen, f.txtImagen.Text)
                         Assert.Equal(New Size(40, 30), f.imgwsp.Image.Size)
                         Assert.Equal(New Size(40, 30), f.imgprevia.Image.Size)
                         Assert.Equal("40", f.txtwidthimagen.Text)
                         Assert.Equal("30", f.txtheightimagen.Text)
                         Assert.True(f.CheckBox1.Checked)
                         f.CheckBox1.Checked = False
                     End Sub)

        Dim video = Archivo(".mp4")
        ' Four bytes with an .mp4 extension. The width box still reading "40" afterwards shows a
        ' video leaves the image-size boxes untouched.
        File.WriteAllBytes(video, {0, 0, 0, 24})
        Entorno.Clic(f.Button4)
        Entorno.ElegirArchivo(video)
        Entorno.EnUI(Sub()
                         Assert.Equal(video, f.txtImagen.Text)
                         Assert.True(f.CheckBox1.Checked)
                         Assert.Equal("40", f.txtwidthimagen.Text)
                     End Sub)

        Dim texto = Archivo(".txt")
        File.WriteAllText(texto, "hola")
        Entorno.Clic(f.Button4)
        Entorno.ElegirArchivo(texto)
        ' A .txt file is neither image nor video, so it gets a refusal box.
        Assert.Equal("El archivo seleccionado no es una imagen ni un video válido.", Entorno.Responder("OK"))

        ' The width and height boxes take digits only.
        For Each caja In {f.txtwidthimagen, f.txtheightimagen}
            For Each tecla In {"a"c, "5"c}
                Dim args As New KeyPressEventArgs(tecla)
                ' Calls the protected OnKeyPress through reflection so the box's KeyPress handler
                ' runs as for a typed key. Handled is true exactly for "a" and false for "5".
                Entorno.EnUI(Sub() GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(caja, {args}))
                Assert.Equal(tecla = "a"c, args.Handled)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Job5_6_7_VistaPreviaColoresYEliminarEnviados()
        ' Five rows, with the message in column 2: row n carries "m" followed by n.
        Entorno.CargarHoja({"NUMERO", "NOMBRE", "MENSAJE"}, {"1", "A", "m0"}, {"2", "B", "m1"}, {"3", "C", "m2"}, {"4", "D", "m3"}, {"5", "E", "m4"})

        ' Job 5: a click on a cell previews that row's message.
        Entorno.EnUI(Sub() GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGridView1, {New DataGridViewCellEventArgs(0, 3)}))
        ' The click on column 0 of row 3 shows that row's message.
        Assert.Equal("m3", f.lblPrevia.Text)

        ' Job 6: the menu acts on the row under the pointer, not on an earlier selection.
        Entorno.EnUI(Sub() f.DataGridView1.Rows(4).Selected = True)
        Entorno.ClicDerecho(1)
        ' The right-click moves the selection to row 1 and clears the earlier selection of row 4.
        Assert.True(Entorno.EnUI(Function() f.DataGridView1.Rows(1).Selected AndAlso Not f.DataGridView1.Rows(4).Selected))
        Entorno.EnUI(Sub() f.RojoToolStripMenuItem.PerformClick())
        Assert.Equal(Color.Red, Entorno.Colores()(1))
        Entorno.EnUI(Sub() f.SinColorToolStripMenuItem.PerformClick())
        Assert.Equal(Color.White, Entorno.Colores()(1))
        Entorno.EnUI(Sub() f.VerdeToolStripMenuItem.PerformClick())
        Entorno.ClicDerecho(3)
        Entorno.EnUI(Sub() f.VerdeToolStripMenuItem.PerformClick())
        ' Rows 0, 2 and 4 were never coloured, so their BackColor stays Color.Empty. This differs
        ' from "Sin color", which set row 1 to White before it turned green.
        Assert.Equal({Color.Empty, Color.Green, Color.Empty, Color.Green, Color.Empty}, Entorno.Colores())

        ' Job 7: green rows go, the others stay, and the total follows.
        Entorno.EnUI(Sub() f.btnEliminarYaenviados.PerformClick())
        ' Green rows 1 and 3 are removed, leaving m0, m2, m4 and a total of 3.
        Assert.Equal({"m0", "m2", "m4"}, Celdas(2))
        Assert.Equal("3", f.lbltotal.Text)
    End Sub

    <Fact>
    Public Sub Job13_ChromeDriverCorreSiAlguienEscuchaEnSuPuerto()
        ' 9515 is chromedriver's default port. Listening on it with a plain TcpListener makes
        ' IsChromeDriverRunning report true.
        Dim escucha As New TcpListener(IPAddress.Loopback, 9515)
        escucha.Start()
        Assert.True(f.IsChromeDriverRunning())
        escucha.Stop()
        ' Once the listener stops, the same check reports false, so the result follows whether
        ' anything listens on that port.
        Assert.False(f.IsChromeDriverRunning())
    End Sub
End Class
