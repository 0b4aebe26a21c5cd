''' <summary>
''' Pairs a career's key with its name; other code matches careers by comparing Clave.
''' </summary>
Public Class Carrera
    Public Property Clave As String
    Public Property Nombre As String

    Public Sub New(clave As String, nombre As String)
        Me.Clave = clave
        Me.Nombre = nombre
    End Sub
End Class
