Public Class Paquete
    ' Alumnos colocados en el paquete durante la asignación
    Private asignados As Short = 0

    Public Property Clave As Short
    Public Property Carrera As Carrera
    ' Total_Alumnos de AlumnosPaqueteCarrera
    Public Property Capacidad As Short
    Public Property LMaterias As List(Of Materia) = New List(Of Materia)

    Public Sub New(clave As Short, carrera As Carrera, capacidad As Short)
        Me.Clave = clave
        Me.Carrera = carrera
        Me.Capacidad = capacidad
    End Sub

    Public Sub IncrementaAsignados()
        asignados += 1
    End Sub

    ' El paquete admite alumnos mientras no se llene su capacidad
    Public Function Disponible() As Boolean
        Return asignados < Capacidad
    End Function
End Class
