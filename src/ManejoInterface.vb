Module ManejoInterface
    ' Ajusta el formulario al área de trabajo de la pantalla
    Public Sub MedidasPantalla(formulario As Form)
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea

        formulario.Size = New Size(Math.Min(formulario.Width, area.Width), Math.Min(formulario.Height, area.Height))
    End Sub

    ' Las dos opciones se excluyen: al marcar una se desmarca la otra
    Public Sub MarcadoCheckbox(marcado As CheckBox, otro As CheckBox)
        If marcado.Checked Then
            otro.Checked = False
        End If
    End Sub

    ' Intercambia los colores del botón al entrar y salir el mouse
    Public Sub PasarMouseBoton(boton As Button)
        Dim fondo As Color = boton.BackColor

        boton.BackColor = boton.ForeColor
        boton.ForeColor = fondo
    End Sub

    Public Sub HabilitadoBoton(boton As Button, colorHabilitado As Color)
        boton.BackColor = Color.White
        boton.ForeColor = If(boton.Enabled, colorHabilitado, Color.Gray)
    End Sub

    ' Solo dígitos y retroceso, hasta maxLength dígitos
    Public Sub LimitarEntradaNumericaTextbox(maxLength As Integer, textbox As TextBox, e As KeyPressEventArgs)
        If e.KeyChar = ControlChars.Back Then
            Return
        End If

        If Not Char.IsDigit(e.KeyChar) OrElse textbox.TextLength - textbox.SelectionLength >= maxLength Then
            e.Handled = True
        End If
    End Sub
End Module
