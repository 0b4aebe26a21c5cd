''' <summary>
''' Wraps MessageBox.Show with fixed buttons and icons: errors under a fixed title, warnings and
''' information with OK only, and a Yes/No question answered as a Boolean.
''' </summary>
Module Mensajes
    Public Sub MensajeError(mensaje As String)
        MessageBox.Show(mensaje, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Sub MensajeAviso(mensaje As String, titulo As String)
        MessageBox.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub MensajeInformacion(mensaje As String, titulo As String)
        MessageBox.Show(mensaje, titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ' Regresa True cuando el usuario responde Sí
    Public Function MensajePregunta(mensaje As String, titulo As String) As Boolean
        Return MessageBox.Show(mensaje, titulo, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function
End Module
