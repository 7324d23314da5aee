' Stand-in for the WebDriverManager package, whose SetUpDriver downloads a driver from the
' internet. This one does this machine's share of that job: it finds the driver already installed
' on PATH, and throws when there is none.
Imports System.IO
Imports WebDriverManager.DriverConfigs
Imports WebDriverManager.Helpers

Namespace DriverConfigs
    Public Interface IDriverConfig
        Function GetBinaryName() As String
    End Interface
End Namespace

Namespace DriverConfigs.Impl
    Public Class ChromeConfig
        Implements IDriverConfig

        Public Function GetBinaryName() As String Implements IDriverConfig.GetBinaryName
            Return "chromedriver"
        End Function
    End Class
End Namespace

Namespace Helpers
    Public Enum Architecture
        Auto
    End Enum

    Public NotInheritable Class VersionResolveStrategy
        Public Const Latest As String = "Latest"
    End Class
End Namespace

Public Class DriverManager
    ''' <summary>Returns the path of the config's driver found on PATH.</summary>
    Public Function SetUpDriver(config As IDriverConfig, version As String, architecture As Architecture) As String
        For Each carpeta In Environment.GetEnvironmentVariable("PATH").Split(Path.PathSeparator)
            Dim ruta = Path.Combine(carpeta, config.GetBinaryName())
            If File.Exists(ruta) Then Return ruta
        Next
        Throw New FileNotFoundException(config.GetBinaryName() & " is not on PATH")
    End Function
End Class
