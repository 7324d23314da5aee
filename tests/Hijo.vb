''' <summary>
''' The child process of the close test (the Closed handler ends its process with End): the
''' window that Main opens, with a user and a count still to charge, closed once it shows.
''' </summary>
Module Hijo
    Sub Main(args As String())
        MEMORY_USERID = args(0)
        conteo_enviados = CInt(args(1))
        Dim f = AbrirConMain()
        f.Invoke(New Action(AddressOf f.Close))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
