''' <summary>
''' Holds a subject's key, name, career and common flag with a list of groups; Alumno.LMateriasAdd
''' builds a fresh copy and adds only the chosen group to it.
''' </summary>
Public Class Materia
    Public Property Clave As String
    Public Property Nombre As String
    Public Property CarreraMateria As String
    Public Property Comun As Boolean
    Public Property LGrupos As List(Of Grupo) = New List(Of Grupo)

    Public Sub New(clave As String, nombre As String, carreraMateria As String, comun As Boolean)
        Me.Clave = clave
        Me.Nombre = nombre
        Me.CarreraMateria = carreraMateria
        Me.Comun = comun
    End Sub

    Public Sub AddLGrupos(grupo As Grupo)
        LGrupos.Add(grupo)
    End Sub
End Class
