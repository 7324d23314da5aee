Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The window that wsp_masivo.Main opens, started once for all tests on its own STA thread,
''' with the user and credit that the tests give it; and the user's side of its dialogs.
''' </summary>
Public NotInheritable Class Ventana
    Public Shared ReadOnly Form As wsp_masivo

    Shared Sub New()
        MEMORY_USUARIO = "prueba"
        MEMORY_USERID = "u1"
        MEMORY_CREDITO = 50
        Dim hilo As New Thread(AddressOf wsp_masivo.Main) With {.IsBackground = True}
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        Form = CType(Esperar(Function() Application.OpenForms.OfType(Of wsp_masivo).FirstOrDefault(Function(f) f.Visible)), wsp_masivo)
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

    Public Shared Function Esperar(Of T As Class)(buscar As Func(Of T), Optional segundos As Integer = 30) As T
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do
            Dim hallado = buscar()
            If hallado IsNot Nothing Then Return hallado
            If DateTime.Now > limite Then Throw New TimeoutException("Nada llegó a tiempo")
            Thread.Sleep(100)
        Loop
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
        EnUI(Sub()
                 abrir.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = ruta
                 abrir.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
             End Sub)
    End Sub
End Class
