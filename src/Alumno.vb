Public Class Alumno
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Carrera As Carrera
    Public Property Plan As Short
    Public Property Paquete As Short
    ' Materias inscritas, cada una con su grupo elegido en LGrupos(0)
    Public Property LMaterias As List(Of Materia) = New List(Of Materia)

    Public Sub New(clave As String, nombre As String, carrera As Carrera, plan As Short, paquete As Short)
        Me.Clave = clave
        Me.Nombre = nombre
        Me.Carrera = carrera
        Me.Plan = plan
        Me.Paquete = paquete
    End Sub

    ' Inscribe la materia en el grupo y ocupa uno de sus lugares
    Public Sub LMateriasAdd(materia As Materia, grupo As Grupo)
        Dim inscrita As Materia = New Materia(materia.Clave, materia.Nombre, materia.CarreraMateria, materia.Comun)

        inscrita.AddLGrupos(grupo)
        LMaterias.Add(inscrita)
        grupo.Inscritos += 1S
    End Sub
End Class
