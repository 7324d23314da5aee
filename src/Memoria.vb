''' <summary>
''' Values shared by the whole program. The MEMORY_ values describe the signed-in user; no
''' sign-in is part of this program, so they keep their defaults (credit 0). conteo_enviados
''' is what the send loop has sent and Descontar_Credito has not yet charged.
''' </summary>
Public Module Memoria
    Public MEMORY_USUARIO As String = ""
    Public MEMORY_CREDITO As Integer = 0
    Public MEMORY_USERID As String = ""
    Public conteo_enviados As Integer = 0
End Module
