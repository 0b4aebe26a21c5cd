''' <summary>
''' Keeps a group's capacity and enrolled count; free seats are their difference, so capacity 30
''' with 28 enrolled leaves 2 and Disponible is True, while 30 enrolled gives 0 and False.
''' </summary>
Public Class Grupo
    Public Property Clave As String
    Public Property Capacidad As Short
    Public Property Inscritos As Short

    Public Sub New(clave As String, capacidad As Short, inscritos As Short)
        Me.Clave = clave
        Me.Capacidad = capacidad
        Me.Inscritos = inscritos
    End Sub

    Public Function LugaresDisponibles() As Short
        Return Capacidad - Inscritos
    End Function

    Public Function Disponible() As Boolean
        Return LugaresDisponibles() > 0
    End Function
End Class
