Public Class FDatosPaquete
    Private claveOriginal As Short
    Private listaClaves As List(Of Short)
    Private aceptado As Boolean = False

    ''' <summary>
    ''' Muestra el diálogo con los valores recibidos. Con Aceptar escribe los valores capturados en los
    ''' argumentos ByRef y regresa True; con Cancelar los deja como estaban y regresa False.
    ''' </summary>
    Public Function AbrirDialogo(ByRef clave As Short, ByRef capacidad As Short, listaClaves As List(Of Short)) As Boolean
        claveOriginal = clave
        Me.listaClaves = listaClaves

        ' Al editar se muestran los valores del paquete
        If clave <> 0 Then
            tbxClave.Text = clave.ToString()
            tbxCapacidad.Text = capacidad.ToString()
        End If

        ShowDialog()

        If aceptado Then
            clave = CShort(tbxClave.Text)
            capacidad = CShort(tbxCapacidad.Text)
        End If

        Return aceptado
    End Function

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        If tbxClave.Text = "" OrElse tbxCapacidad.Text = "" Then
            MensajeAviso("Es necesario capturar la clave y la capacidad del paquete.", "CAPTURA REQUERIDA")
            Return
        End If

        Dim clave As Short = CShort(tbxClave.Text)

        ' La clave 0 significa "sin paquete" en la asignación
        If clave = 0 Then
            MensajeAviso("La clave del paquete debe ser mayor que cero.", "CLAVE NO VÁLIDA")
            Return
        End If

        If clave <> claveOriginal AndAlso listaClaves.Contains(clave) Then
            MensajeAviso("Ya existe un paquete con esa clave.", "CLAVE REPETIDA")
            Return
        End If

        aceptado = True
        Close()
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    Private Sub Tbx_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbxClave.KeyPress, tbxCapacidad.KeyPress
        LimitarEntradaNumericaTextbox(4, CType(sender, TextBox), e)
    End Sub

    Private Sub BtnAceptar_MouseEnter(sender As Object, e As EventArgs) Handles btnAceptar.MouseEnter, btnAceptar.MouseLeave
        PasarMouseBoton(btnAceptar)
    End Sub

    Private Sub BtnCancelar_MouseEnter(sender As Object, e As EventArgs) Handles btnCancelar.MouseEnter, btnCancelar.MouseLeave
        PasarMouseBoton(btnCancelar)
    End Sub
End Class
