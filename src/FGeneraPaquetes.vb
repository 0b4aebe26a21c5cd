''' <summary>
''' Lets the user pick a career and a level, loads that pair's student total and stored packages,
''' edits the package list, and saves it back. The form works in two modes that share one action
''' button: load mode picks the career and level, and save mode locks them while packages are added,
''' edited or removed. listaPaquetes and the grid rows are kept in the same order, so each change is
''' applied to both. The running capacity sum is compared with the student total after every change.
''' A successful save, or Cancel, resets the form to load mode.
''' </summary>
Public Class FGeneraPaquetes

    ''' <summary>
    ''' Career picked in the combo box; it is set when a real career is chosen and cleared on every
    ''' reset to load mode.
    ''' </summary>
    Dim carrera As Carrera
    Dim nivel As Short
    ''' <summary>
    ''' Student total read from the database for the loaded career and level; capacity sums are
    ''' checked against it.
    ''' </summary>
    Dim totalAlumnos As Short
    ''' <summary>
    ''' Packages in the same order as the grid rows, so a row's key finds its entry and edits keep
    ''' the position.
    ''' </summary>
    Dim listaPaquetes As List(Of Paquete)
    ''' <summary>
    ''' Tells BtnGenerar_Click whether the shared button loads data or saves packages.
    ''' </summary>
    Dim accionBoton As ACCION

    Public Sub New(cadena As String)
        InitializeComponent()
        ' The connection string goes both into the application settings and into sqlConexion,
        ' which the data helpers use.
        My.Settings.ChangeConnectionString = cadena
        sqlConexion = cadena
    End Sub

    Private Sub FGeneraPaquetes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MedidasPantalla(Me)
        TexboxNoSeleccionables(tbxActualAl)
        TexboxNoSeleccionables(tbxTotalAl)
        LlenarComboBoxCarreras()
        ' Starts in load mode, which also creates the empty package list the later steps append
        ' to.
        PantallaModoCargar()
    End Sub

#Region "Llenar formulario"

    Private Sub LlenarComboBoxCarreras()
        Dim DTCarreras As DataTable

        DTCarreras = ObtenerCarrerasVigentes()
        Try
            OrdenarMateriasOpcion(DTCarreras)
            cbxCarreras.DataSource = DTCarreras
            cbxCarreras.DisplayMember = "nombre"
            cbxCarreras.ValueMember = "clave_carrera"
        Catch ex As Exception
            MensajeError("Se produjo un error al obtener las carreras. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    ''' <summary>
    ''' Puts a "Seleccionar" row with key -1 first and then copies the career rows, so combo index 0
    ''' always means no career chosen. ByRef lets the new table replace the caller's one.
    ''' </summary>
    Private Sub OrdenarMateriasOpcion(ByRef DTCarreras As DataTable)
        Dim Dt2 As DataTable

        ' Clone copies only the schema, so the placeholder can be added before the imported rows.
        Dt2 = DTCarreras.Clone
        Dt2.Rows.Add(-1, "Seleccionar")
        For Each dr As DataRow In DTCarreras.Rows
            Dt2.ImportRow(dr)
        Next
        DTCarreras = Dt2
    End Sub

    Private Sub BtnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        If accionBoton = ACCION.CARGAR Then
            CargarInformacion()
        Else
            GuardarPaquetes()
        End If
    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        PantallaModoCargar()
    End Sub

    ''' <summary>
    ''' The dataset is indexed with the TABLA enum, so the query must return packages as table 0 and
    ''' the student total as table 1. Any failure puts the form back in load mode.
    ''' </summary>
    Private Sub CargarInformacion()
        Dim dataset As DataSet

        Try
            ' ValidaTbxNivel also stores the typed level in nivel, which the query below uses.
            If Not ValidaTbxNivel() Then Return
            dataset = RetornaInformacionPaqueteCarreraBD(carrera.Clave, nivel)
            CargarTotalAlumnos(dataset.Tables(TABLA.ALUMNOS))
            CargarPaquetes(dataset.Tables(TABLA.PAQUETES))
            PantallaModoGuardar()
        Catch ex As Exception
            Mensajes.MensajeError("Ocurrió un error al cargar la información. Por favor, inténtelo de nuevo.")
            PantallaModoCargar()
        End Try
    End Sub

    ''' <summary>
    ''' Each package takes its career from its own row. With no rows it returns early, so the count
    ''' box and grid stay empty and the form still goes to save mode.
    ''' </summary>
    Private Sub CargarPaquetes(DTPaquetes As DataTable)
        Dim carrera As Carrera

        If Not ValidarContenido(DTPaquetes) Then Return
        For Each dr As DataRow In DTPaquetes.Rows
            carrera = New Carrera(CStr(dr("clave_carrera")), CStr(dr("nombre_carrera")))
            listaPaquetes.Add(New Paquete(CShort(dr("clave_paquete")), carrera, CShort(dr("total_Alumnos"))))
        Next
        ActualizarConteoAlumnos()
        MuestraPaquetes()
    End Sub

    Private Sub MuestraPaquetes()
        For Each paquete As Paquete In listaPaquetes
            DGVPaquetes.Rows.Add("", paquete.Clave, paquete.Capacidad)
        Next
        DGVPaquetes.ClearSelection()
    End Sub

    ''' <summary>
    ''' Only the first row is read, so the query must return at least one row holding total_alumnos.
    ''' </summary>
    Private Sub CargarTotalAlumnos(DTAlumnos As DataTable)
        totalAlumnos = CShort(DTAlumnos.Rows(0)("total_alumnos"))
        tbxTotalAl.Text = totalAlumnos
    End Sub

#End Region

#Region "Control paquetes"

    ''' <summary>
    ''' The dialog receives the current values ByRef and changes them in place, and also gets every
    ''' key in the list. Its result is treated as a Boolean confirmation by the callers.
    ''' </summary>
    Private Function CargarDatosPaquete(ByRef clave As Short, ByRef capacidad As Short)
        Dim FDatosPaquete As New FDatosPaquete
        Dim listaClaves As List(Of Short)

        listaClaves = listaPaquetes.Select(Function(p) p.Clave).ToList()
        Return FDatosPaquete.AbrirDialogo(clave, capacidad, listaClaves)
    End Function

    ''' <summary>
    ''' Starts the dialog from zeros for a new package.
    ''' </summary>
    Private Sub BtnAgregarP_Click(sender As Object, e As EventArgs) Handles btnAgregarP.Click
        Dim clave As Short = 0
        Dim capacidad As Short = 0

        If CargarDatosPaquete(clave, capacidad) Then InsertarPaquete(clave, capacidad)
    End Sub

    Private Sub InsertarPaquete(clave As Short, capacidad As Short)
        Dim row As DataGridViewRow

        listaPaquetes.Add(New Paquete(clave, carrera, capacidad))
        DGVPaquetes.Rows.Add("", clave, capacidad)
        ' The row just added is always the last one, so it is taken by Count - 1 to be colored.
        row = DGVPaquetes.Rows(DGVPaquetes.Rows.Count - 1)
        ActualizarConteoAlumnos()
        ColorearCambioDGVPaquetes(row, clave, capacidad)
    End Sub

    Private Sub ProcesarCambioPaquete(rowIndex As Integer)
        Dim row As DataGridViewRow
        Dim clave As Short
        Dim capacidad As Short

        row = DGVPaquetes.Rows(rowIndex)
        ' The row's current values are the dialog's starting values; if the dialog is cancelled
        ' nothing changes.
        clave = row.Cells("clave").Value
        capacidad = row.Cells("capacidad").Value
        If CargarDatosPaquete(clave, capacidad) Then ActualizarPaquetes(row, clave, capacidad)
    End Sub

    Private Sub ActualizarPaquetes(row As DataGridViewRow, clave As Short, capacidad As Short)
        Dim index As Integer
        Dim claveOriginal As Short

        ' The original key must be read here, before ColorearCambioDGVPaquetes writes the new key
        ' into the cell, or FindIndex would look for the edited key.
        claveOriginal = row.Cells("clave").Value
        index = listaPaquetes.FindIndex(Function(p) p.Clave = claveOriginal)
        If index >= 0 Then
            listaPaquetes.RemoveAt(index)
            ' Removing and inserting at the same index keeps the list order matching the grid
            ' rows.
            listaPaquetes.Insert(index, New Paquete(clave, carrera, capacidad))
            ActualizarConteoAlumnos()
            ColorearCambioDGVPaquetes(row, clave, capacidad)
        Else
            Mensajes.MensajeError("Ocurrió un error al insertar el paquete. Por favor, inténtelo de nuevo.")
        End If
    End Sub

    Private Sub ProcesarEliminarPaquete(rowIndex As Integer)
        Dim clave As Short
        Dim index As Integer
        Dim row = DGVPaquetes.Rows(rowIndex)

        If Not MensajePregunta("¿Esta seguro que desea eliminar el paquete?", "ELIMINAR PAQUETE") Then Return
        clave = row.Cells("clave").Value
        ' The list entry is found by key, not by row index, and then both are removed.
        index = listaPaquetes.FindIndex(Function(p) p.Clave = clave)
        listaPaquetes.RemoveAt(index)
        DGVPaquetes.Rows.RemoveAt(rowIndex)
        ActualizarConteoAlumnos()
    End Sub

    Private Sub GuardarPaquetes()
        Dim DTPaquetes As New DataTable

        Try
            ' The user can back out here; nothing has been written yet.
            If Not ConfirmarGuardado() Then Return
            DTPaquetes = GenerarTablaGuardado()
            ' Stored packages for this career and level are deleted in the bulk copy's transaction,
            ' so the saved set replaces them, and they stay when the copy fails.
            If CopiarDTSQL(DTPaquetes, "AlumnosPaqueteCarrera", Sub(transaccion) EliminarPaquetesCarreras(carrera.Clave, nivel, transaccion)) Then
                MensajeInformacion("Los paquetes fueron guardados correctamente.", "PAQUETES GUARDADOS")
                PantallaModoCargar()
            Else
                MensajeError("Se produjo un error al guardar los paquetes. Por favor, inténtelo nuevamente.")
            End If
        Catch ex As Exception
            MensajeError("Se produjo un error al guardar los paquetes. Por favor, inténtelo nuevamente.")
        End Try

    End Sub

    ''' <summary>
    ''' Adds a note to the question when the sums differ. Example: total 100 with capacities summing
    ''' to 110 gives 1 and the "excede" note. Saving is allowed either way.
    ''' </summary>
    Private Function ConfirmarGuardado()
        Dim respValidar As Short
        Dim mensaje As String = "¿Confirma que desea guardar estos paquetes?"
        Dim respuesta As Boolean = False

        respValidar = ValidarCantidadAlumnos()
        If respValidar = 1 Then
            mensaje += String.Format("{0}NOTA: La cantidad de alumnos asignados a los paquetes excede el número total de alumnos existentes.", vbCrLf)
        ElseIf respValidar = -1 Then
            mensaje += String.Format("{0}NOTA: La cantidad de alumnos asignados a los paquetes es menor que el número total de alumnos existentes.", vbCrLf)
        End If
        Return MensajePregunta(mensaje, "GUARDAR PAQUETES")
    End Function

    ''' <summary>
    ''' Builds one row per package with the form's career key and level, and fills the id column
    ''' with 0 for every row.
    ''' </summary>
    Private Function GenerarTablaGuardado() As DataTable
        Dim DT As New DataTable

        With DT.Columns
            .Add("id", GetType(Integer))
            .Add("clave_carrera", GetType(String))
            .Add("clave_paquete", GetType(Short))
            .Add("Total_Alumnos", GetType(Short))
            .Add("nivel", GetType(Short))
        End With
        For Each paquete As Paquete In listaPaquetes
            DT.Rows.Add(0, carrera.Clave, paquete.Clave, paquete.Capacidad, nivel)
        Next
        Return DT
    End Function

    ''' <summary>
    ''' An empty box stops the load with a warning. Otherwise the text becomes the level, and key
    ''' entry on tbxNivel is limited by LimitarEntradaNumericaTextbox.
    ''' </summary>
    Private Function ValidaTbxNivel() As Boolean
        If tbxNivel.Text = "" Then
            MensajeAviso("Es necesario capturar un nivel.", "CAPTURA REQUERIDA")
            Return False
        Else
            nivel = CShort(tbxNivel.Text)
            Return True
        End If
    End Function

    ''' <summary>
    ''' True when the table has at least one row.
    ''' </summary>
    Private Function ValidarContenido(DT As DataTable) As Boolean
        Return Not DT Is Nothing And DT.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Returns 1 when the capacities exceed the total, -1 when they fall short and 0 when they
    ''' match. Example: total 120 with capacities 40 + 40 + 30 = 110 returns -1.
    ''' </summary>
    Private Function ValidarCantidadAlumnos() As Short
        Dim Suma As Short

        Suma = listaPaquetes.Sum(Function(p) p.Capacidad)
        If totalAlumnos < Suma Then
            Return 1
        ElseIf totalAlumnos > Suma Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Private Sub DGVPaquetes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVPaquetes.CellClick

        ' Clicks on the header row have index -1 and are ignored.
        If e.RowIndex < 0 Then Return
        ' The column names "editar" and "eliminar" pick the action, and clicks on other columns do
        ' nothing.
        If DGVPaquetes.Columns(e.ColumnIndex).Name = "editar" Then
            ProcesarCambioPaquete(e.RowIndex)
        ElseIf DGVPaquetes.Columns(e.ColumnIndex).Name = "eliminar" Then
            ProcesarEliminarPaquete(e.RowIndex)
        End If
        DGVPaquetes.ClearSelection()
    End Sub

    Private Sub CambiarAccionBoton(accion As ACCION)

        accionBoton = accion
        If accion = ACCION.CARGAR Then
            btnGenerar.Text = "Cargar paquetes"
        Else
            btnGenerar.Text = "Guardar paquetes"
        End If
    End Sub

    ''' <summary>
    ''' Shows the current capacity sum. Example: total 120 with capacities 40 + 40 + 30 = 110 shows
    ''' 110 in red with white text; an exact match shows blue on white.
    ''' </summary>
    Private Sub ActualizarConteoAlumnos()
        Dim Sum As Short

        Sum = listaPaquetes.Sum(Function(p) p.Capacidad)
        tbxActualAl.Text = Sum.ToString()
        tbxActualAl.BackColor = If(Sum = totalAlumnos, Color.White, Color.Red)
        tbxActualAl.ForeColor = If(Sum = totalAlumnos, Color.Blue, Color.White)
    End Sub

#End Region

#Region "Manejo interfaz"

    Private Sub CbxCarreras_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxCarreras.SelectedIndexChanged
        Dim habilitado As Boolean = False

        ' Index 0 is the placeholder row added by OrdenarMateriasOpcion, so only other indexes
        ' build a Carrera. Column 1 of the row holds the career name.
        If cbxCarreras.SelectedIndex <> 0 Then
            habilitado = True
            carrera = New Carrera(CStr(cbxCarreras.SelectedValue), CType(cbxCarreras.SelectedItem, DataRowView)(1).ToString)
        Else
            habilitado = False
            tbxNivel.Text = ""
        End If
        tbxNivel.Enabled = habilitado
        btnGenerar.Enabled = habilitado
    End Sub

    ''' <summary>
    ''' Writes the values into the row and marks it orange, so added or edited rows stand out from
    ''' the rows loaded from the database.
    ''' </summary>
    Private Sub ColorearCambioDGVPaquetes(row As DataGridViewRow, clave As Short, capacidad As Short)
        row.Cells("clave").Value = clave
        row.Cells("capacidad").Value = capacidad
        row.DefaultCellStyle.BackColor = Color.Orange
    End Sub

    ''' <summary>
    ''' Keeps the display-only total boxes from taking focus or showing a selection: focus is
    ''' dropped on entry, and every mouse event collapses the selection to the end of the text.
    ''' </summary>
    Private Sub TexboxNoSeleccionables(textbox As TextBox)
        AddHandler textbox.GotFocus, Sub(s, ev) Me.ActiveControl = Nothing
        AddHandler textbox.MouseDown, AddressOf EvitaSeleccion
        AddHandler textbox.MouseMove, AddressOf EvitaSeleccion
        AddHandler textbox.MouseUp, AddressOf EvitaSeleccion
    End Sub

    Private Sub EvitaSeleccion(sender As Object, e As MouseEventArgs)
        Dim tb As TextBox

        tb = sender
        tb.SelectionLength = 0
        tb.SelectionStart = tb.Text.Length
    End Sub

    Private Sub TbxNivel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbxNivel.KeyPress
        LimitarEntradaNumericaTextbox(2, tbxNivel, e)
    End Sub

    Private Sub BtnAgregarP_EnabledChanged(sender As Object, e As EventArgs) Handles btnAgregarP.EnabledChanged
        HabilitadoBoton(btnAgregarP, Color.Green)
    End Sub

    Private Sub BtnGenerar_EnabledChanged(sender As Object, e As EventArgs) Handles btnGenerar.EnabledChanged
        HabilitadoBoton(btnGenerar, Color.Blue)
    End Sub

    Private Sub BtnCancelar_EnabledChanged(sender As Object, e As EventArgs) Handles btnCancelar.EnabledChanged
        HabilitadoBoton(btnCancelar, Color.Red)
    End Sub

    Private Sub BtnAgregarP_MouseEnter(sender As Object, e As EventArgs) Handles btnAgregarP.MouseEnter
        PasarMouseBoton(btnAgregarP)
    End Sub

    Private Sub BtnAgregarP_MouseLeave(sender As Object, e As EventArgs) Handles btnAgregarP.MouseLeave
        PasarMouseBoton(btnAgregarP)
    End Sub

    Private Sub BtnCancelar_MouseEnter(sender As Object, e As EventArgs) Handles btnCancelar.MouseEnter
        PasarMouseBoton(btnCancelar)
    End Sub

    Private Sub BtnCancelar_MouseLeave(sender As Object, e As EventArgs) Handles btnCancelar.MouseLeave
        PasarMouseBoton(btnCancelar)
    End Sub

    Private Sub BtnGenerar_MouseEnter(sender As Object, e As EventArgs) Handles btnGenerar.MouseEnter
        PasarMouseBoton(btnGenerar)
    End Sub

    Private Sub BtnGenerar_MouseLeave(sender As Object, e As EventArgs) Handles btnGenerar.MouseLeave
        PasarMouseBoton(btnGenerar)
    End Sub

    ''' <summary>
    ''' Draws a 1-based row number centered in the width of the first column. Example: row index 0
    ''' shows "1".
    ''' </summary>
    Private Sub DGVPaquetes_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles DGVPaquetes.RowPostPaint
        Dim dgv As DataGridView
        Dim sf As StringFormat
        Dim rect As Rectangle

        dgv = sender
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        rect = New Rectangle(e.RowBounds.Left, e.RowBounds.Top, dgv.Columns(0).Width, e.RowBounds.Height)
        e.Graphics.DrawString((e.RowIndex + 1).ToString(), dgv.Font, SystemBrushes.ControlText, rect, sf)
    End Sub

    ''' <summary>
    ''' Button columns are drawn by hand as a white box inset 2 pixels, with a green border and bold
    ''' green text. Handled = True stops the default button drawing.
    ''' </summary>
    Private Sub DGVPaquetes_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DGVPaquetes.CellPainting
        If e.RowIndex >= 0 AndAlso TypeOf DGVPaquetes.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then
            e.PaintBackground(e.ClipBounds, True)
            Dim text As String = If(e.FormattedValue IsNot Nothing, e.FormattedValue.ToString(), "")
            Dim paddingRect As Integer = 2
            Dim rect As New Rectangle(
            e.CellBounds.X + paddingRect,
            e.CellBounds.Y + paddingRect,
            e.CellBounds.Width - 2 * paddingRect,
            e.CellBounds.Height - 2 * paddingRect)

            Using backgroundBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(backgroundBrush, rect)
            End Using
            Using borderPen As New Pen(Color.Green, 1)
                e.Graphics.DrawRectangle(borderPen, rect)
            End Using
            Using textFont As New Font("Arial", 9, FontStyle.Bold)
                TextRenderer.DrawText(
                e.Graphics,
                text,
                textFont,
                rect,
                Color.Green,
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End Using
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Full reset: the grid is cleared, the totals are emptied, and the career, level and package
    ''' list are reset. The button is switched back to loading.
    ''' </summary>
    Private Sub PantallaModoCargar()
        btnAgregarP.Enabled = False
        btnGenerar.Enabled = False
        btnCancelar.Enabled = False
        tbxNivel.Enabled = False
        cbxCarreras.Enabled = True
        tbxNivel.Enabled = True
        DGVPaquetes.Rows.Clear()
        tbxActualAl.Text = ""
        tbxActualAl.BackColor = Color.White
        tbxActualAl.ForeColor = Color.Blue
        tbxTotalAl.Text = ""
        tbxNivel.Text = ""
        ' Going back to the placeholder row means no career is chosen until the user picks one.
        cbxCarreras.SelectedIndex = 0
        nivel = 0
        carrera = Nothing
        listaPaquetes = New List(Of Paquete)
        CambiarAccionBoton(ACCION.CARGAR)
    End Sub

    ''' <summary>
    ''' Career and level are locked so the packages being edited stay tied to the pair they were
    ''' loaded for, which GuardarPaquetes saves them against.
    ''' </summary>
    Private Sub PantallaModoGuardar()
        btnAgregarP.Enabled = True
        btnCancelar.Enabled = True
        cbxCarreras.Enabled = False
        tbxNivel.Enabled = False
        CambiarAccionBoton(ACCION.GUARDAR)
    End Sub

#End Region

#Region "Enumeraciones"
    Enum ACCION
        CARGAR
        GUARDAR
    End Enum

    ''' <summary>
    ''' Values index the loaded dataset's tables: PAQUETES is table 0 and ALUMNOS is table 1.
    ''' </summary>
    Enum TABLA
        PAQUETES
        ALUMNOS
    End Enum
#End Region

End Class
