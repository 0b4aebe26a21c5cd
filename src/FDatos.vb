''' <summary>
''' Modal dialog that collects three whole numbers and three free-text values. Inicia_Dlg_NumEquipos
''' shows the form and waits. Once it closes, the method copies the fields into its ByRef arguments
''' only when the accept handler has set valida. Cancelling or closing the window leaves valida and
''' the arguments as they were.
''' </summary>
Public Class FDatos
    ''' <summary>
    ''' Set only by b_aceptar_Click and read after ShowDialog returns. Nothing resets it between
    ''' showings of the same instance.
    ''' </summary>
    Private valida As Boolean = False
    Private Sub FDatos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    Public Function Inicia_Dlg_NumEquipos(ByVal flt As System.Windows.Forms.TableLayoutPanel, ByRef paquetes As Short, ByRef cupo As Short, ByRef generacion As Short, ByRef taller_rest As String, ByRef taller_edif1 As String, ByRef taller_edif2 As String) As Boolean
        ' ShowDialog blocks until Close is called, so the fields are read only after the user has
        ' finished.
        ShowDialog()
        flt.Update()
        If valida Then
            ' The Text values convert implicitly to Short, which relies on the checks in
            ' b_aceptar_Click. The three taller texts are not checked and may be empty.
            cupo = tb_cupo.Text
            paquetes = tb_no_paquetes.Text
            generacion = tb_generacion.Text
            taller_rest = tb_rest.Text
            taller_edif1 = tb_edif1.Text
            taller_edif2 = tb_edif2.Text
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub b_aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_aceptar.Click
        ' Emptiness is checked here because Validar_Numeros returns True for an empty string. The
        ' values go into Short arguments, so a number above Short.MaxValue is refused as well.
        If tb_cupo.Text <> "" AndAlso tb_generacion.Text <> "" AndAlso tb_no_paquetes.Text <> "" Then
            ' AndAlso stops at the first failure, so only one field's error box appears. For
            ' example, "40000" passes the digit check but fails Short.TryParse.
            If Validar_Numeros(tb_cupo.Text) AndAlso Validar_Numeros(tb_generacion.Text) AndAlso Validar_Numeros(tb_no_paquetes.Text) AndAlso
               Short.TryParse(tb_cupo.Text, Nothing) AndAlso Short.TryParse(tb_generacion.Text, Nothing) AndAlso Short.TryParse(tb_no_paquetes.Text, Nothing) Then
                valida = True
                Me.Close()
            Else
                valida = False
                MessageBox.Show("Es necesario capturar los datos", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            valida = False
            MessageBox.Show("Es necesario capturar los datos", "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub b_cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_cancelar.Click
        Me.Close()
    End Sub

    Private Sub b_calcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_calcular.Click

    End Sub
    ''' <summary>
    ''' Tests each character with IsNumeric. "1a2" fails at 'a', and its own error box is followed
    ''' by the caller's warning.
    ''' </summary>
    Private Function Validar_Numeros(ByVal equipos As String) As Boolean
        Dim c As Char
        For i As Integer = 0 To equipos.Length - 1
            c = equipos(i)
            If Not IsNumeric(c) Then
                MessageBox.Show(" ¡ DEBEN SER NÚMEROS !", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Focus is set on Shown rather than Load, when the form is already visible.
    ''' </summary>
    Private Sub FDatos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        tb_cupo.Focus()
        tb_cupo.Select()
    End Sub

End Class
