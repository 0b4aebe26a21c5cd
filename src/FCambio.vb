''' <summary>
''' Modal dialog for choosing a different package. AbrirDialogo stores the current package and the
''' candidate list in fields before ShowDialog, because the Load handler reads them to fill
''' cbPaquetes2: the current package goes first, then each candidate whose key differs numerically.
''' After the dialog closes, the selected entry is returned only when its text differs from the
''' starting one; otherwise the result is an empty string.
''' </summary>
Public Class FCambio
    Private lista As List(Of Paquete)
    Private paquete As String
    Public Function AbrirDialogo(paqueteAntes As String, lista As List(Of Paquete)) As String
        paquete = paqueteAntes
        Me.lista = lista
        ShowDialog()
        If paquete <> cbPaquetes2.SelectedItem.ToString() Then
            Return cbPaquetes2.SelectedItem.ToString()
        End If
        Return ""
    End Function

    Private Sub FCambio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim index As Integer = 0
        'Se agrega primero el paquete en el que esta inscrito
        cbPaquetes2.Items.Add(paquete)

        If lista IsNot Nothing AndAlso lista.Count > 0 Then
            'Y se descartan los demas paquetes que tienen la misma clave
            'y se colocan los que no estuvieran duplicados
            For Each pqt As Paquete In lista
                ' CDbl makes the comparison numeric, so "03" and 3 count as the same package.
                If CDbl(paquete) <> pqt.Clave Then
                    cbPaquetes2.Items.Add(pqt.Clave)
                End If
            Next
        End If

        index = cbPaquetes2.Items.IndexOf(paquete)

        If index >= 0 Then
            cbPaquetes2.SelectedIndex = index

        Else
            cbPaquetes2.SelectedIndex = 0
        End If

    End Sub

    Private Sub bTerminar_Click(sender As Object, e As EventArgs) Handles bTerminar.Click
        Me.Close()
    End Sub

    Private Sub BTerminar_MouseLeave(sender As Object, e As EventArgs) Handles bTerminar.MouseLeave
        PasarMouseBoton(bTerminar)
    End Sub

    Private Sub BTerminar_MouseEnter(sender As Object, e As EventArgs) Handles bTerminar.MouseEnter
        PasarMouseBoton(bTerminar)
    End Sub
End Class
