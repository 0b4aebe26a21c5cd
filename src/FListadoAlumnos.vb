''' <summary>
''' Lists each student with key, name, career and package, and lets the user move one to another
''' package of the same career through FCambio. Rows follow listaAlumnos order, and CambiarPaquete
''' edits those Alumno objects in place, so the caller sees the changes after ShowDialog returns.
''' </summary>
Public Class FListadoAlumnos
    Private listaPaquetes As List(Of Paquete)
    Private listaAlumnos As List(Of Alumno)

    ''' <summary>
    ''' Lista a los alumnos con su paquete asignado; al elegir uno se abre FCambio para cambiar su
    ''' paquete por otro de su carrera. Regresa al cerrar, con listaAlumnos tal como quedó.
    ''' </summary>
    Public Sub MuestraDialogo(listaPaquetes As List(Of Paquete), listaAlumnos As List(Of Alumno))
        Me.listaPaquetes = listaPaquetes
        Me.listaAlumnos = listaAlumnos

        For Each alumno In listaAlumnos
            lvAlumnos.Items.Add(alumno.Clave).SubItems.AddRange({alumno.Nombre, alumno.Carrera.Nombre, alumno.Paquete.ToString()})
        Next

        ShowDialog()
    End Sub

    Private Sub CambiarPaquete(sender As Object, e As EventArgs) Handles btnCambiar.Click, lvAlumnos.ItemActivate
        If lvAlumnos.SelectedIndices.Count = 0 Then
            Return
        End If

        ' The row index doubles as the index into listaAlumnos because the rows were added in that
        ' order.
        Dim indice As Integer = lvAlumnos.SelectedIndices(0)
        Dim alumno As Alumno = listaAlumnos(indice)
        Dim paquetesCarrera As List(Of Paquete) = listaPaquetes.Where(Function(p) p.Carrera.Clave = alumno.Carrera.Clave).ToList()
        Dim nuevoPaquete As String = New FCambio().AbrirDialogo(alumno.Paquete.ToString(), paquetesCarrera)

        ' Only a non-empty answer changes the package; it is parsed as a Short and copied into the
        ' package column.
        If nuevoPaquete <> "" Then
            alumno.Paquete = CShort(nuevoPaquete)
            lvAlumnos.Items(indice).SubItems(3).Text = nuevoPaquete
        End If
    End Sub

    Private Sub BtnTerminar_Click(sender As Object, e As EventArgs) Handles btnTerminar.Click
        Close()
    End Sub

    Private Sub Botones_MouseEnter(sender As Object, e As EventArgs) Handles btnCambiar.MouseEnter, btnCambiar.MouseLeave, btnTerminar.MouseEnter, btnTerminar.MouseLeave
        PasarMouseBoton(CType(sender, Button))
    End Sub
End Class
