' Stand-in for the outside servers that WhatmasWeb talks to, on 127.0.0.1 only:
' the credit service (GET /wsp_masivo/descuenta.php), the download site (the Excel template under
' /download/) and WhatsApp Web (whatsapp.html at /, its numbers from numeros.txt). It records what
' it is given and lists it back: GET /cargos (one line a charge: userid, cantidad) and
' GET /enviados (one line a message: number, text, file name, file size, tab-separated).
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class Servidor
    Private ReadOnly escucha As New HttpListener()
    Private ReadOnly carpeta As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly cargos As New List(Of String)
    Private ReadOnly enviados As New List(Of String)

    Public Sub New(puerto As Integer)
        escucha.Prefixes.Add($"http://127.0.0.1:{puerto}/")
    End Sub

    Public Sub Iniciar()
        escucha.Start()
        Dim hilo As New Thread(AddressOf Atender) With {.IsBackground = True}
        hilo.Start()
    End Sub

    Public Sub Detener()
        escucha.Close()
    End Sub

    Private Sub Atender()
        While escucha.IsListening
            Dim contexto As HttpListenerContext
            Try
                contexto = escucha.GetContext()
            Catch ex As Exception When Not escucha.IsListening
                Return
            End Try
            Try
                Responder(contexto.Request, contexto.Response)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                contexto.Response.StatusCode = 500
            End Try
            contexto.Response.Close()
        End While
    End Sub

    Private Sub Responder(pedido As HttpListenerRequest, respuesta As HttpListenerResponse)
        Dim q = pedido.QueryString
        Select Case pedido.Url.AbsolutePath
            Case "/wsp_masivo/descuenta.php"
                Dim cantidad As Integer
                If Not Integer.TryParse(q("cantidad"), NumberStyles.None, CultureInfo.InvariantCulture, cantidad) Then
                    respuesta.StatusCode = 400
                    Return
                End If
                Anotar(cargos, $"{q("userid")}{vbTab}{cantidad}")
                Escribir(respuesta, "OK", "text/plain")
            Case "/cargos"
                Escribir(respuesta, Lista(cargos), "text/plain")
            Case "/enviar"
                Dim cuerpo As New MemoryStream()
                pedido.InputStream.CopyTo(cuerpo)
                Anotar(enviados, String.Join(vbTab, q("numero"), q("texto"), q("archivo"), cuerpo.Length))
                Escribir(respuesta, "OK", "text/plain")
            Case "/enviados"
                Escribir(respuesta, Lista(enviados), "text/plain")
            Case "/"
                Escribir(respuesta, File.ReadAllText(Path.Combine(carpeta, "whatsapp.html")), "text/html")
            Case "/numeros"
                Escribir(respuesta, File.ReadAllText(Path.Combine(carpeta, "numeros.txt")), "text/plain")
            Case "/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx"
                Dim bytes = File.ReadAllBytes(Path.Combine(carpeta, "EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx"))
                respuesta.ContentType = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet"
                respuesta.OutputStream.Write(bytes, 0, bytes.Length)
            Case Else
                respuesta.StatusCode = 404
        End Select
    End Sub

    Private Shared Sub Anotar(lista As List(Of String), linea As String)
        SyncLock lista
            lista.Add(linea)
        End SyncLock
    End Sub

    Private Shared Function Lista(lineas As List(Of String)) As String
        SyncLock lineas
            Return String.Join(vbLf, lineas)
        End SyncLock
    End Function

    Private Shared Sub Escribir(respuesta As HttpListenerResponse, texto As String, tipo As String)
        Dim bytes = Encoding.UTF8.GetBytes(texto)
        respuesta.ContentType = tipo & "; charset=utf-8"
        respuesta.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub
End Class

Module Programa
    ''' <summary>Serves on 127.0.0.1 at the port given as the only argument until killed.</summary>
    Sub Main(args As String())
        Dim servidor As New Servidor(Integer.Parse(args(0)))
        servidor.Iniciar()
        Console.WriteLine("Servidor en http://127.0.0.1:" & args(0) & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
