Imports System.Data.SqlClient
Imports System.IO

Public Class FAsignarGrupos
    Private DSDatos As DataSet = Nothing

    Private listaPaquetes As List(Of Paquete)
    Private listaAlumnos As List(Of Alumno)
    Private listaErrores As List(Of String)

    ' Variables de controles
    Private ReadOnly Property _facultad As String

    ' Variables Seleccion de Combos 
    Private ciclo As String
    Private periodo As String
    Private inscribio As String
    Private carrera As Carrera
    Private generacion As String
    Private nivel As Short

    ' Otras Variables
    Private accionBoton As ACCION
    Private lv_anterior As ListView

    Public Enum TABLAS
        ALUMNOS = 0
        PAQUETES_CARRERA = 1
        PROFESOR_MATERIA_HORARIO = 2
    End Enum

    Public Enum ACCION
        ASIGNAR = 0
        REINICIAR = 1
    End Enum

#Region "Constructores"

    Public Sub New(cadena As String, usuario As String, facultad As String)

        InitializeComponent()

        ' Guardamos los valores obtenidos
        My.Settings.ChangeConnectionString = cadena
        Me.inscribio = usuario
        ' A ReadOnly property can only be assigned here, in the constructor.
        Me._facultad = facultad

        ' ConsultasSQL needs the connection string before LlenarComboboxes runs its first query.
        ConsultasSQL.sqlConexion = cadena

        ManejoInterface.MedidasPantalla(Me)
        LlenarComboboxes()
    End Sub

#End Region

#Region "Eventos"

    Private Sub FAsignarGrupos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This relies on the combos filled in the constructor, because selecting index 0 on an
        ' empty combo throws.
        InicializarPantalla(True)
    End Sub

    ' Mensaje en pantalla advirtiendo
    Private Sub FAsignarGrupos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MessageBox.Show("Antes de realizar este proceso, es necesario haber calculado el promedio de los alumnos desde el sistema SIAE." +
                        vbCrLf + vbCrLf + "Ruta: Alumnos > Calcula Promedios > Promedio normal." + vbCrLf + vbCrLf +
                        "Si no ha realizado este paso, el proceso puede generar resultados incorrectos.", "ADVERTENCIA", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ' Asigna grupos
    Private Sub BtnAsignar_Click(sender As Object, e As EventArgs) Handles btnAsignar.Click

        ' The same button starts the assignment or, once results are shown, resets the screen for
        ' a new run.
        If accionBoton = ACCION.ASIGNAR Then
            AsignarPaquetes()
            Return
        End If

        InicializarPantalla(True)
    End Sub

    ' Para los check box
    Private Sub ChbAsignarPaquetes_CheckStateChanged(sender As Object, e As EventArgs) Handles chbAsignarPaquetes.CheckStateChanged
        ManejoInterface.MarcadoCheckbox(chbAsignarPaquetes, chbUsarPaquetesAsignados)
    End Sub

    Private Sub ChbUsarPaquetesAsignados_CheckStateChanged(sender As Object, e As EventArgs) Handles chbUsarPaquetesAsignados.CheckStateChanged
        ManejoInterface.MarcadoCheckbox(chbUsarPaquetesAsignados, chbAsignarPaquetes)
    End Sub

    ' Para los botones
    Private Sub BtnAsignar_MouseLeave(sender As Object, e As EventArgs) Handles btnAsignar.MouseLeave
        ManejoInterface.PasarMouseBoton(btnAsignar)
    End Sub

    Private Sub BtnAsignar_MouseEnter(sender As Object, e As EventArgs) Handles btnAsignar.MouseEnter
        ManejoInterface.PasarMouseBoton(btnAsignar)
    End Sub

    Private Sub BtnAsignar_EnabledChanged(sender As Object, e As EventArgs) Handles btnAsignar.EnabledChanged
        ManejoInterface.HabilitadoBoton(btnAsignar, Color.Blue)
    End Sub

    ' Combo boxes
    Private Sub CbxCarreras_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxCarreras.SelectedIndexChanged
        ' Index 0 is the placeholder. The "Todas Las Carreras" row at the end also passes this
        ' test, giving key "0".
        If cbxCarreras.SelectedIndex > 0 Then
            ' Column 1 is read as the career name, the same column that holds "Seleccionar" and
            ' the "Todas" text.
            carrera = New Carrera(CStr(cbxCarreras.SelectedValue), CType(cbxCarreras.SelectedItem, DataRowView)(1).ToString())

        Else
            carrera = Nothing
        End If
    End Sub

    Private Sub CbxGeneracion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxGeneracion.SelectedIndexChanged
        If cbxGeneracion.SelectedIndex > 0 Then
            generacion = CStr(cbxGeneracion.SelectedValue)
            cbxNivel.Enabled = True
            LlenarComboboxNiveles()
        Else
            generacion = ""
            cbxNivel.Enabled = False
            ' Items cannot be cleared while DataSource is set, so DataSource is cleared first.
            cbxNivel.DataSource = Nothing
            cbxNivel.Items.Clear()
        End If
    End Sub

    Private Sub CbxNivel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxNivel.SelectedIndexChanged
        If cbxNivel.SelectedIndex > 0 Then
            ' Zero stands for no level selected.
            nivel = CShort(cbxNivel.SelectedValue)
        Else
            nivel = 0
        End If
    End Sub

    Private Sub CbxCiclos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxCiclos.SelectedIndexChanged
        If cbxCiclos.SelectedIndex > 0 Then
            ciclo = CStr(cbxCiclos.SelectedValue)
            cbxPeriodos.Enabled = True
            LlenarComboBoxPeriodos()
        Else
            ciclo = ""
            cbxPeriodos.Enabled = False
            cbxPeriodos.DataSource = Nothing
            cbxPeriodos.Items.Clear()
        End If
    End Sub

    Private Sub CbxPeriodos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxPeriodos.SelectedIndexChanged
        If cbxPeriodos.SelectedIndex > 0 Then
            periodo = CStr(cbxPeriodos.SelectedValue)
        Else
            periodo = ""
        End If
    End Sub

#End Region

#Region "Métodos"

#Region "Asignación de Paquetes"

    ' Asigna los paquetes a todos los alumnos
    Private Sub AsignarPaquetes()
        Try
            ' Validamos los datos seleccionados por el usuario
            If Not ValidaDatos() Then
                Return
            End If

            PantallaModoProceso()

            If PreparaDatos() Then
                IniciaAsignacionPaquetes()
            End If

        Catch generalEX As Exception
            ManejoError("Se produjo un error al cargar la información. Por favor, inténtelo nuevamente.")
        End Try
    End Sub

    ' Comienza todo el proceso de asignación de paquetes
    Private Sub IniciaAsignacionPaquetes()
        ' Obtenemos todos los paquetes existentes
        If Not GeneraPaquetes() OrElse
                      Not AsignarPaquetesAlumnos() OrElse Not GuardarAsignacionPaquetesEnBD() OrElse
                      (SonNuevosIngresos() AndAlso Not InscribirPaquetesAAlumnos()) Then
            ' The steps run in order and stop at the first one that returns False; each reports
            ' its own failure and resets the screen. Enrollment runs only when SonNuevosIngresos
            ' is True, and a False there skips enrollment without stopping the chain.
            Return
        End If

        FinalizarAsignacionPaquetes()
    End Sub

    Private Sub FinalizarAsignacionPaquetes()
        If listaErrores.Count > 0 Then
            GuardarNota()
        End If

        Mensajes.MensajeInformacion("El proceso ha concluido", "ASIGNACIÓN COMPLETADA")

        ' The result panels are built only after the completion message is closed.
        AjustarNumeroPanelesxEquiposInicial()
        PantallaModoResultados()
    End Sub

    Private Sub LlenarComboboxes()
        LlenarComboBoxCarreras()
        LlenarComboBoxCiclosEscolares()
        LlenarComboboxGeneracion()
    End Sub

    ' Se llena al iniciar el formulario
    Private Sub LlenarComboBoxCarreras()
        ' Obtenemos las carreras que tiene la facultad
        Dim DTCarreras As DataTable = ConsultasSQL.ObtenerCarrerasVigentes()

        Try
            ' Agregamos las opciones SELECCIONAR y TODAS
            GenerarOpcionSeleccionar(DTCarreras, "Todas Las Carreras")

            With cbxCarreras
                .DataSource = DTCarreras
                .DisplayMember = "nombre"
                .ValueMember = "clave_carrera"
            End With

        Catch generalEX As Exception
            ManejoError("Se produjo un error al obtener las carreras. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    ' Se llena al iniciar el formulario
    Private Sub LlenarComboBoxCiclosEscolares()
        ' Obtne los ciclos escolares
        Dim DTCiclos As DataTable = ConsultasSQL.ObtenerCiclos()

        Try
            ' Se agrega la opcion SELECCIONAR
            GenerarOpcionSeleccionar(DTCiclos)

            With cbxCiclos
                .DataSource = DTCiclos
                .DisplayMember = "ciclo"
                .ValueMember = "id"
            End With

        Catch generalEX As Exception
            ManejoError("Se produjo un error al obtener los ciclos escolares. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    Private Sub LlenarComboBoxPeriodos()
        ' Obtenemos el periodo
        Dim DTPeriodos As DataTable = ConsultasSQL.ObtenerPeriodos(Me.ciclo)

        Try
            ' Agregamos la opcion SELECCIONAR
            GenerarOpcionSeleccionar(DTPeriodos)

            With Me.cbxPeriodos
                .DataSource = DTPeriodos
                .DisplayMember = "periodo"
                .ValueMember = "id"
            End With

        Catch generalEX As Exception
            ManejoError("Se produjo un error al obtener los periodos. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    ' Se llena despues de seleccionar la generación
    Private Sub LlenarComboboxNiveles()
        ' Obtenemos los niveles de la generación seleccionada
        Dim DTNiveles As DataTable = ConsultasSQL.ObtenerNiveles(CShort(generacion))

        Try
            ' Se agrega la opcion SELECCIONAR
            GenerarOpcionSeleccionar(DTNiveles, "")

            With cbxNivel
                .DataSource = DTNiveles
                .DisplayMember = "nivel"
                .ValueMember = "id"
            End With

        Catch generalEX As Exception
            ManejoError("Se produjo un error al obtener los niveles. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    ' Llena el ComboBox con las generaciones que tienen alumnos activos
    Private Sub LlenarComboboxGeneracion()
        ' Obtenemos las generaciones en la bd
        Dim DTGeneraciones As DataTable = ConsultasSQL.ObtenerGeneraciones()

        Try
            ' Se agrega la opcion SELECCIONAR
            GenerarOpcionSeleccionar(DTGeneraciones)

            With cbxGeneracion
                .DataSource = DTGeneraciones
                .DisplayMember = "nombre"
                .ValueMember = "generacion"
            End With

        Catch generalEX As Exception
            ManejoError("Se produjo un error al obtener las generaciones. Por favor, inténtelo de nuevo.")
        End Try
    End Sub

    ' Para todas las combobox
    Private Sub GenerarOpcionSeleccionar(ByRef DT As DataTable, Optional textoTodas As String = "")
        ' Clonamos la estructura del datatable recibido
        Dim nuevaTabla As DataTable = DT.Clone()

        ' Metemos la opcion Seleccionar
        nuevaTabla.Rows.Add(-1, "Seleccionar")

        ' Ahora si introducimos los datos que nos pasaron
        For Each row As DataRow In DT.Rows
            ' The data rows are copied in after the placeholder, which keeps "Seleccionar" at
            ' index 0; every SelectedIndex test on these combos relies on that. The placeholder's
            ' -1 and its text fill the first two columns, so each query behind these combos must
            ' return the value column first and the display column second.
            nuevaTabla.ImportRow(row)
        Next

        ' Introducimos la leyenda Todos de ser el caso
        If Not textoTodas = "" Then
            ' The "Todas" row is appended after the data rows with value 0, so it is the last
            ' item, not the second. For careers it produces a Carrera whose key is "0".
            nuevaTabla.Rows.Add(0, textoTodas)
        End If

        ' Cambiamos la variable original por la nueva tabla
        DT = nuevaTabla
    End Sub

    ' Comprueba que los alumnos a procesar sean los de Nuevo Ingreso
    Private Function SonNuevosIngresos() As Boolean
        ' These locals shadow the fields and use the text shown in the combos, not their values.
        Dim generacion As String = cbxGeneracion.Text

        Dim ciclo As String = cbxCiclos.Text

        Dim puedenInscribirMaterias = PerimteInscripcionMaterias()

        ' The cycle text needs at least four characters. The run counts as new entrants when the
        ' cycle text starts with the generation text, for example a cycle shown as "2024-2025"
        ' with generation "2024".
        Dim prefijoCiclo = ciclo.Substring(0, 4)

        Dim ciclosCoinciden As Boolean = prefijoCiclo = generacion

        ' The period query runs before this test, so it is made even when the cycle does not
        ' match.
        If Not puedenInscribirMaterias Then
            Return False
        End If

        Return ciclosCoinciden
    End Function

    Private Function PerimteInscripcionMaterias() As Boolean
        Dim permite As Boolean = False

        Dim dtDatos As DataTable = ConsultasSQL.PeriodosInicioSemestre(periodo)

        ' Any row returned allows enrollment; Nothing or an empty table does not.
        If dtDatos IsNot Nothing AndAlso dtDatos.Rows.Count > 0 Then
            permite = True
        End If

        Return permite
    End Function

    ' Valida que todos los datos estén seleccionados
    Private Function ValidaDatos() As Boolean
        ' Validamos los datos
        If Not (ValidaCBXCarreras() AndAlso ValidaCBXNivel AndAlso ValidaCBXCiclos() AndAlso ValidaCBXPeriodos() AndAlso
            ValidaOpcionSeleccionada() AndAlso ValidaCBXGeneracion() AndAlso ValidaCBXTipoIngreso()) Then

            ' AndAlso stops at the first failing check, so only one message is shown, in the order
            ' the checks are listed.
            Return False
        End If

        Return True
    End Function

    ' Valida que se hayan seleccionado los radiobutton requeridos
    Private Function ValidaOpcionSeleccionada() As Boolean
        ' Validamos que uno esté seleccionado
        If chbAsignarPaquetes.CheckState = CheckState.Unchecked AndAlso
                chbUsarPaquetesAsignados.CheckState = CheckState.Unchecked Then
            Mensajes.MensajeAviso("Es necesario seleccionar una opción.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    ' Valida que se haya seleccionado un nivel
    Private Function ValidaCBXNivel()
        ' Validamos que uno esté seleccionado
        If cbxNivel.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar un nivel.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    Private Function ValidaCBXCarreras() As Boolean
        If cbxCarreras.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar una carrera.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    Private Function ValidaCBXCiclos() As Boolean
        If cbxCiclos.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar un ciclo escolar.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    Private Function ValidaCBXPeriodos() As Boolean
        If cbxPeriodos.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar un periodo.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    Private Function ValidaCBXGeneracion() As Boolean
        If cbxGeneracion.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar una generación.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    Private Function ValidaCBXTipoIngreso() As Boolean
        If cbxCarreras.SelectedIndex = 0 Then
            Mensajes.MensajeAviso("Es necesario seleccionar un tipo de ingreso.", "SELECCIÓN REQUERIDA")
            Return False
        End If

        Return True
    End Function

    ' Valida la captura de paquetes
    Private Function ValidaNumeroPaquetes(DT As DataTable) As Short
        Dim numero_paquetes As Short = 0

        Try
            For i As Short = 0 To DT.Rows.Count - 1 Step 1
                If DT.Rows(i)(0) IsNot DBNull.Value Then
                    numero_paquetes += 1
                Else
                    Return -1
                End If
            Next

            Return numero_paquetes

        Catch promEx As Exception
            Return -1
        End Try
    End Function

    ' Prepara los datos necesarios para asignar paquetes
    Private Function PreparaDatos() As Boolean
        ' Obtenemos la generacion
        generacion = CStr(cbxGeneracion.SelectedValue)

        ' Verificamos que no se hayan inscrito ya alumnos de esta generación
        If YaExistenInscripciones() Then
            ' Terminamos el proceso
            Return False
        End If

        ' Obtenemos los datos de la BDD
        If Not ObtenerDatos() Then
            Return False
        End If

        ' Mostramos el número de Alumnos
        Me.tbxAlumnos2.Text = CStr(DSDatos.Tables(TABLAS.ALUMNOS).Rows.Count)

        Return True
    End Function

    ' Obtiene los datos necesarios para hacer la asignación
    Private Function ObtenerDatos() As Boolean
        DSDatos = ObtenerDatosAlumnosXGeneracion()

        If DSDatos Is Nothing Then
            ManejoError("Faltan datos necesarios para realizar la asignación de paquetes.")
            Return False
        End If

        Return True
    End Function

    ' Verifica que no existan inscripciones de la generación seleccionada
    Private Function YaExistenInscripciones() As Boolean
        Dim existenInscripciones As Boolean = False

        Dim cambioInterno As Boolean = chbCambioInterno.Checked

        Dim cambioJALVIVIO As Boolean = chbCambioJALVIVIO.Checked

        Dim DTExistentes As DataTable = ConsultasSQL.ExistenAlumnosInscritosTE(ciclo, periodo, nivel, CShort(generacion), carrera.Clave, cambioInterno, cambioJALVIVIO)

        If DTExistentes IsNot Nothing AndAlso DTExistentes.Rows.Count > 0 Then
            ' Any total above 0 blocks the run.
            existenInscripciones = CShort(DTExistentes.Rows(0)("total")) > 0
        Else
            ' Manejamos el error
            ManejoError("Faltan datos necesarios para realizar la asignación de paquetes.")
            ' With no result the run is blocked as well, and the user sees both the missing-data
            ' message and the duplicates message.
            existenInscripciones = True
        End If

        ' Si hay inscripciones existentes, mandamos mensaje de error al usuario
        If existenInscripciones Then
            ManejoError("Hay alumnos que ya cuentan con inscripciones de esta generación, por lo que no es posible continuar,ya que podrían generarse inscripciones duplicadas.")
        End If

        Return existenInscripciones
    End Function

    ' Regresa los datos que se necesitan para la asignación
    Private Function ObtenerDatosAlumnosXGeneracion() As DataSet
        Dim cambioInterno As Boolean = chbCambioInterno.Checked

        Dim cambioJALVIVIO As Boolean = chbCambioJALVIVIO.Checked

        ' This local shadows the field; ObtenerDatos stores the returned dataset in the field.
        Dim DSDatos As DataSet = ConsultasSQL.RegresaAlumnosxGeneracionBD(ciclo, periodo, carrera.Clave, nivel, CShort(generacion), cambioInterno, cambioJALVIVIO)

        ' Table 0 holds the students and table 1 the packages, so fewer than two tables is treated
        ' as missing data.
        If DSDatos Is Nothing OrElse DSDatos.Tables.Count <= 1 Then
            Return Nothing
        End If

        Return DSDatos
    End Function

    Private Function AsignarPaquetesAlumnos() As Boolean
        Try
            If Not AsignaAlumnosAPaquetes() Then
                TerminarProceso(True, "El proceso fué cancelado.", "PROCESO CANCELADO")
                Return False
            End If
        Catch generalEx As Exception
            ManejoError("Ocurrió un error durante la asignación de paquetes. Por favor, inténtelo de nuevo.")
            Return False
        End Try

        Return True
    End Function

    Private Function GeneraPaquetes() As Boolean
        ' Tomamos los datos del paquete para generar los paquetes
        For Each paqueteAcutal As DataRow In DSDatos.Tables(TABLAS.PAQUETES_CARRERA).Rows
            ' Agregamos el paquete a la lista de paquetes
            ' Y los insertamos en la base de datos
            Dim carreraActual As Carrera = New Carrera(CStr(paqueteAcutal("clave_carrera")),
                                                       CStr(paqueteAcutal("nombre_carrera")))

            ' Each package starts with the query's Total_Alumnos count, before any student of this
            ' run is added.
            listaPaquetes.Add(New Paquete(CShort(paqueteAcutal("clave_paquete")), carreraActual, CShort(paqueteAcutal("Total_Alumnos"))))
        Next

        ' Validamos que se carguen correctamente los paquetes
        If listaPaquetes Is Nothing OrElse listaPaquetes.Count = 0 Then
            TerminarProceso(False, "No se pudo completar el proceso debido a que no existen paquetes para asignar.")

            Return False
        End If


        ' Only a missing table stops the run here. An empty student table passes, and the run ends
        ' with no students assigned.
        If DSDatos.Tables(TABLAS.ALUMNOS) Is Nothing Then
            TerminarProceso(False, "No se pudo completar el proceso debido a que no existen alumnos a los cuales asignar un paquete.")

            Return False
        End If

        Return True
    End Function

    ' Asigna los alumnos a los paquetes
    Private Function AsignaAlumnosAPaquetes() As Boolean
        Dim listaRandomsAlumnos As List(Of Integer) = RandomizarProcesamientoAlumnos()


        ' Bucle para recorrer los alumnos
        Dim errores As Boolean = False
        Dim Resultado As Boolean = True

        ' Students are taken in shuffled order, so the row order of the query does not decide who
        ' is processed first.
        For Each randomAlumno In listaRandomsAlumnos
            Dim alumno As DataRow = DSDatos.Tables(TABLAS.ALUMNOS).Rows(randomAlumno)

            AsignarPaqueteAlumno(errores, alumno)
        Next

        If errores Then
            ' One question covers every failure in the loop. Answering No makes the caller cancel
            ' the run and reset the screen.
            Resultado = Mensajes.MensajePregunta("Algunos alumnos no podrán ser inscritos porque no existen suficientes espacios disponibles. ¿Desea continuar el proceso?", "ALUMNOS OMITIDOS")
        End If

        Return Resultado
    End Function

    ' Randomiza el orden en que se inscriben los alumnos
    Private Function RandomizarProcesamientoAlumnos() As List(Of Integer)
        ' Obtenemos la cantidad total de alumnos a procesar
        Dim numeroTotalAlumnos As Integer = DSDatos.Tables(TABLAS.ALUMNOS).Rows.Count

        ' Iniciamos el objeto donde generamos los numeros pseudorandoms
        Dim Random1 As Random = New Random()

        ' Iniciamos la lista de randoms
        Dim listaRandoms As List(Of Integer) = New List(Of Integer)

        ' Generamos la lista indice, en la cual va el orden original de los alumnos
        For indice = 0 To numeroTotalAlumnos - 1 Step 1
            ' The list starts as the row indexes of table 0, from 0 to Count - 1. After the
            ' shuffle it still holds each index exactly once.
            listaRandoms.Add(indice)
        Next

        ' This is a Fisher–Yates shuffle. Going from the last index down, each position swaps with
        ' a random position at or below it, since Next(i + 1) returns 0 to i. With 3 students, i =
        ' 2 picks j in 0..2, then i = 1 picks j in 0..1. With 0 or 1 students nothing is swapped.
        For i = listaRandoms.Count - 1 To 1 Step -1
            ' Obtenemos el indice al azar para hacer el intercambio
            Dim j = Random1.Next(i + 1)

            ' Hacemos el intercambio
            Dim aux = listaRandoms(i)

            listaRandoms(i) = listaRandoms(j)

            listaRandoms(j) = aux
        Next

        Return listaRandoms
    End Function

    ' Inscribe a los alumnos en los paquetes
    Private Sub AsignarPaqueteAlumno(ByRef errores As Boolean,
                                     ByVal alumno As DataRow)
        ' Tomamos los datos del alumno y paquete actual
        Dim claveUnica As String = CStr(alumno("clave_unica"))
        Dim nombre As String = alumno("nombre")

        ' Tomamos la carrea del alumno
        Dim carreraActual As Carrera = New Carrera(CStr(alumno("clave_carrera")),
                                                   CStr(alumno("nombre_carrera")))

        Dim plan As Short = CShort(alumno("clave_plan_estudios"))
        ' The If operator evaluates only the chosen branch. A random package is drawn only when
        ' "Asignar No. Paquetes" is checked; otherwise the student's stored no_paquete is used.
        ' The student's own career is passed, so with "Todas Las Carreras" each student draws from
        ' their own career's packages.
        Dim numeroPaquete As Short = CShort(If(chbAsignarPaquetes.CheckState = CheckState.Checked,
                                               RegresaPaqueteAleatorio(carreraActual.Clave),
                                               alumno("no_paquete")))

        ' Zero is the marker for "no package". RegresaPaqueteAleatorio returns it when the career
        ' has no available package, and a stored no_paquete of 0 takes the same path, so no real
        ' package can use key 0.
        If numeroPaquete = 0 Then
            listaErrores.Add($"[Clave: {claveUnica}, Nombre: {nombre}, Carrera: {carreraActual.Nombre}, Plan: {plan} Paquete: {numeroPaquete}] El alumno no se pudo inscribirse debido a la falta de paquetes disponibles.")
            errores = True

            Return
        End If

        ' Agregamos el alumno al paquete
        Dim paquete = listaPaquetes.FirstOrDefault(Function(p) p.Clave = numeroPaquete AndAlso
                 p.Carrera.Clave = carreraActual.Clave)

        ' The lookup above matches on both package key and career. Matching on the key alone could
        ' pick a package with the same number from another career.
        If paquete IsNot Nothing Then
            ' Aumentamos el número de alumnos en el paquete
            paquete.IncrementaAsignados()

            ' Añadimos el paquete al Alumno
            listaAlumnos.Add(New Alumno(claveUnica, nombre, carreraActual, plan, paquete.Clave))
        Else
            listaErrores.Add($"[Clave: {claveUnica}, Nombre: {nombre}, Carrera: {carreraActual.Nombre}, Plan: {plan} Paquete {numeroPaquete}] El alumno no pudo inscribirse debido a que fue asignado un paquete inexistente.")
            errores = True
        End If
    End Sub

    ' Regresa el numero de un paquete aleatorio para la carrera
    Private Function RegresaPaqueteAleatorio(carrera As String) As Short

        ' Generador: Static keeps one generator for every call, because new ones made in the same
        ' clock tick share their seed and draw the same package.
        Static Random1 As Random = New Random()

        '  Debido a que utilizaremos funciones Lambda, debemos evaluar la captura una sola vez
        Dim paquetesXCarrera As List(Of Paquete) = listaPaquetes.Where(Function(p) p.Carrera.Clave = carrera AndAlso p.Disponible()).ToList()

        ' Evaluamos si existen paquetes
        If paquetesXCarrera.Count = 0 Then
            ' Returning 0 instead of failing lets the caller log this student and carry on with
            ' the rest.
            Return 0
        End If

        ' Generamos el numero pseudorandom 
        Dim indicePseudoRandom = Random1.Next(0, paquetesXCarrera.Count)

        ' Next(0, Count) excludes the upper bound, so with 3 available packages the index is 0, 1
        ' or 2.
        Return paquetesXCarrera(indicePseudoRandom).Clave
    End Function

    ' Cargamos el form para las modificaciones manuales de paquetes
    Private Function ModificacionManualPaquetesAsignados() As Boolean
        Dim listado As FListadoAlumnos = New FListadoAlumnos()

        listado.MuestraDialogo(listaPaquetes, listaAlumnos)
    End Function

#End Region

    ' Guarda los datos de la asignación en la bd
    Private Function GuardarAsignacionPaquetesEnBD() As Boolean
        ' Si eligio la opcion de utilizar los paquetes ya asignados, no hay nada que guardar
        If chbUsarPaquetesAsignados.CheckState = CheckState.Checked Then
            ' With stored packages nothing is written, and returning True lets the chain go on to
            ' enrollment.
            Return True
        End If

        ModificacionManualPaquetesAsignados()


        ' Guardamos los paquetes en la BD
        If Mensajes.MensajePregunta("Desea registrar la clave de paquete de cada alumno en la base de datos?", "PREGUNTA") Then
            ' Iniciamos el proceso de registro
            For Each Alumno In listaAlumnos
                ' This runs after the manual-edit dialog, so the saved keys are listaAlumnos as it
                ' stands when the dialog closes.
                ConsultasSQL.InsertaPaqueteTE(Alumno.Clave, Alumno.Paquete)
            Next

            Mensajes.MensajeInformacion("Las claves de paquete fueron guardadas correctamente.", "PAQUETES GUARDADOS")

            Return True
        End If

        ' Si esta opción no se seleccionó, se detiene el proceso
        TerminarProceso(True, "El proceso fué cancelado.", "PROCESO CANCELADO")
        ' Declining to save cancels the whole process, including enrollment.
        Return False

    End Function

    ' Inscripción de los paquetes
    Private Function InscribirPaquetesAAlumnos() As Boolean
        ' Mensaje de confirmación 
        If Not Mensajes.MensajePregunta("¿Quiere realizar el proceso de inscripción de los Alumnos?", "PREGUNTA") Then
            ' Declining enrollment is not a failure; the run still finishes and shows the results.
            Return True
        End If

        ' Vamos a generar la lista de materias por alumno a partir del paquete y la lista de materias comunes
        If Not LlenasMateriasAlumnosXPaquete() Then
            Mensajes.MensajeAviso("No se ha inscrito a los alumnos en sus paquetes", "ALUMNOS NO INSCRITOS")

            ' Returning True here also ends the run normally, with no one enrolled.
            Return True
        End If


        ' Insertamos los datos en la base de datos
        If InsertarDatosInscripciones() = False Then
            ManejoError("No se pudieron completar las inscripciones. Por favor, inténtelo de nuevo.")

            Return False
        End If

        ' The groups query below runs only after every student's subjects have been inserted.
        Dim cambioInterno As Boolean = chbCambioInterno.Checked
        Dim cambioJALVIVIO As Boolean = chbCambioJALVIVIO.Checked

        ' Verificamos la existencia de grupos a inscribir
        Dim tablaConsulta As DataTable =
            ConsultasSQL.RegresaGruposInscribirCursoBasicoBD(ciclo, periodo, carrera.Clave, nivel, generacion, inscribio, cambioInterno, cambioJALVIVIO)

        ' Movemos la información de las inscripciones al historial
        If Not ConsultasSQL.CopiarDTSQL(tablaConsulta, "AlumnosInscripciones") Then
            ManejoError("No se pudieron completar las inscripciones. Por favor, inténtelo de nuevo.")

            Return False
        End If

        Mensajes.MensajeInformacion("Los alumnos han sido  inscritos.", "ALUMNOS INSCRITOS")

        Return True
    End Function

    ' Genera la lista de materias en la facultad de enfermería
    Private Function LlenasMateriasAlumnosXPaquete() As Boolean
        Dim existieronErrores = False

        Dim detallesLaboratorios As Dictionary(Of Integer, List(Of Integer)) = New Dictionary(Of Integer, List(Of Integer))


        ' Esta parte no aplica a escuelas que no sean TS y Lic.Enfermeria
        If Not GetLaboratoriosEnfermeria(detallesLaboratorios) Then
            Mensajes.MensajeError("No se pudo obtener la información de los laboratorios de enfermeria. Por favor, intentelo nuevamente.")
            Return False
        End If

        ' Ciclo principal para obtener la lista de materias por carrera
        CreaListaMateriasCarrera(listaPaquetes)

        ' Asignamos los grupos de las materias
        ' Recorremos la lista de paquetes
        For Each paquete In listaPaquetes
            ' CreaListaMateriasCarrera must run before this loop, since it fills each package's
            ' subjects and groups. Every package is processed before the single question about
            ' missing seats.
            If Not AsignaMateriasAlumnos(detallesLaboratorios, paquete) Then
                existieronErrores = True
            End If
        Next

        ' Validar manejo de errores
        If existieronErrores Then
            If Not Mensajes.MensajePregunta(
                "Algunos alumnos no pudieron incribir todas las materias del paquete debido a la falta de cupos, ¿Desea continuar con el proceso de inscripción?",
                "GRUPOS CON CUPOS INSUFICIENTES"
            ) Then
                Return False
            End If
        End If

        Return True
    End Function


    ' Obtiene los detalles de los laboratorios de enfermería que serán inscritos junto con la teoría
    Private Function GetLaboratoriosEnfermeria(ByRef detallesLaboratorios As Dictionary(Of Integer, List(Of Integer))) As Boolean
        Dim resultado As Boolean = True

        ' The caller's dictionary is replaced through ByRef, so it is empty whenever this returns
        ' early.
        detallesLaboratorios = New Dictionary(Of Integer, List(Of Integer))


        ' Lab data is loaded only for faculty "010" with career "0" (the "Todas" row) or "001".
        ' Any other choice returns True with an empty dictionary.
        If (Me._facultad <> "010") OrElse ((carrera.Clave <> "0") AndAlso (carrera.Clave <> "001")) Then
            Return True
        End If

        ' Obtenemos los datos necesarios
        Dim dtLaboratorios As DataTable = ConsultasSQL.GetDetallesLaboratorio()

        ' Verificamos los errores
        If dtLaboratorios Is Nothing OrElse dtLaboratorios.Rows.Count = 0 Then
            ' For the matching faculty and careers, a missing or empty lab table stops the
            ' enrollment.
            Return False
        End If

        For Each detalleLab As DataRow In dtLaboratorios.Rows
            ' Ahora recorremos las materias que tenemos
            Dim claveMateria As Integer = CInt(detalleLab("clave_materia"))

            Dim claveLaboratorio As Integer = CInt(detalleLab("clave_laboratorio"))

            ' Several labs can share one theory subject: rows (10, 11) and (10, 12) give the entry
            ' 10 → [11, 12].
            If (Not detallesLaboratorios.ContainsKey(claveMateria)) Then
                detallesLaboratorios(claveMateria) = New List(Of Integer)
            End If

            detallesLaboratorios(claveMateria).Add(claveLaboratorio)
        Next

        Return resultado
    End Function

    ' Se genera una lista del total de materias que cursan todos los alumnos de una carrera
    Private Sub CreaListaMateriasCarrera(listaPaquetes As List(Of Paquete))
        Dim tabla = DSDatos.Tables(TABLAS.PROFESOR_MATERIA_HORARIO)
        Dim grupos As Dictionary(Of String, Grupo) = New Dictionary(Of String, Grupo)()

        ' Recorremos los paquetes
        For Each paquete In listaPaquetes
            ' Obtenemos la informacion de las materias por paquete y carrera
            Dim materiasCarrera As List(Of Materia) = paquete.LMaterias

            ' Obtenemos los grupos de primer semestre de la carrera
            ' Queremos clave_materia , clave_grupo, capacidad, inscritos
            ' agrupado por clave de materia y grupo
            materiasCarrera.AddRange(tabla.Rows.Cast(Of DataRow)().
                                     Where(Function(row) CShort(row("clave_carrera")) = paquete.Carrera.Clave AndAlso
                                                         CShort(row("clave_paquete")) = paquete.Clave).
                                     GroupBy(Function(row) CShort(row("clave_materia"))).
                                     Select(Function(materiaActual)
                                                ' The first row of each subject supplies the
                                                ' subject's name, career and common flag for the new
                                                ' Materia.
                                                Dim primera As DataRow = materiaActual.First()
                                                Dim nuevaMateria As Materia = New Materia(materiaActual.Key.ToString(), CStr(primera("nombre_materia")), CStr(primera("clave_carrera_materia")), CBool(primera("materia_comun")))

                                                For Each filaGrupo As DataRow In materiaActual
                                                    Dim clave As Short = CShort(filaGrupo("clave_grupo"))
                                                    ' Groups are cached by subject and group key, for
                                                    ' example "120|3", in one dictionary shared by every
                                                    ' package. Two packages that offer the same group
                                                    ' therefore hold the same Grupo object.
                                                    Dim grupoKey As String = $"{materiaActual.Key}|{clave}"
                                                    Dim grupoActual As Grupo = Nothing

                                                    If Not grupos.TryGetValue(grupoKey, grupoActual) Then
                                                        ' Capacity and enrolled count come from the first
                                                        ' row seen for that subject and group. Later rows
                                                        ' with the same key reuse the cached object, and
                                                        ' their values are not read.
                                                        grupoActual = New Grupo(CStr(clave), CShort(filaGrupo("capacidad")), CShort(filaGrupo("inscritos")))
                                                        grupos.Add(grupoKey, grupoActual)
                                                    End If

                                                    nuevaMateria.AddLGrupos(grupoActual)
                                                Next

                                                Return nuevaMateria
                                            End Function).ToList())
        Next

    End Sub

    ' Asigna grupos a las materias de los alumnos de un paquetes
    Private Function AsignaMateriasAlumnos(detallesLaboratorios As Dictionary(Of Integer, List(Of Integer)),
                                           paquete As Paquete) As Boolean
        ' Filtramos a los alumnos del paquete que estamos procesando
        Dim listaAlumnosPaquete As List(Of Alumno) = listaAlumnos.Where(Function(a) a.Carrera.Clave = paquete.Carrera.Clave AndAlso
                                                                             a.Paquete = paquete.Clave).ToList()
        Dim errores As Boolean = False

        ' Bucle para todas las materias
        ' Generamos la lista de las materias que ya procesamos para no repetirlas
        Dim clavesMateriasRepetidas As List(Of String) = New List(Of String)

        For Each materia In paquete.LMaterias
            ' Verificamos si la materia ya ha sido procesada
            If clavesMateriasRepetidas.Contains(materia.Clave) Then
                Continue For
            End If

            ' Verificamos que la materia tenga grupos
            If materia.LGrupos.Count > 1 Then
                ' Es una materia común, eliminar de una vez todos los grupos que no estén disponibles
                ' Tambien podemos eliminar los grupos que tengan horarios que se traslapen
                clavesMateriasRepetidas.Add(materia.Clave)
            End If

            ' Subjects with more than one group are recorded, so a later entry of the same subject
            ' in the package is skipped. A subject with a single group is not recorded and is
            ' processed each time it appears.
            If Not AsignarGrupo(detallesLaboratorios, materia, listaAlumnosPaquete, clavesMateriasRepetidas) Then
                errores = True
            End If

        Next

        Return Not errores
    End Function

    ' Asigna un grupo de la materia a cada alumno del paquete
    Private Function AsignarGrupo(detallesLaboratorios As Dictionary(Of Integer, List(Of Integer)),
                                  ByRef materia As Materia,
                                  ByRef listaAlumnosPaquete As List(Of Alumno),
                                  ByRef clavesMateriasRepetidas As List(Of String)) As Boolean
        Dim errores As Boolean = False

        ' One student without a seat does not stop the others; the failure is only reported at the
        ' end.
        For Each alumnoPaquete In listaAlumnosPaquete
            If (Not InscribirMateriaMayorDisponibilidad(detallesLaboratorios, alumnoPaquete, materia)) Then
                errores = True
            End If
        Next

        Return Not errores
    End Function

    ' Funcion para seleccionar el grupo de mayor disponibilidad
    Private Function InscribirMateriaMayorDisponibilidad(detallesLaboratorios As Dictionary(Of Integer, List(Of Integer)),
                       ByRef alumno As Alumno,
                       ByRef materia As Materia) As Boolean
        ' Filtramos los que están disponibles
        Dim gruposDisponibles As IEnumerable(Of Grupo) = materia.LGrupos.Where(Function(g) g.Disponible() = True)

        ' An empty dictionary means no lab data was loaded for this faculty and career, so the lab
        ' filter is skipped.
        If detallesLaboratorios.Count > 0 Then

            Dim claveMateria As Integer = CInt(materia.Clave)

            ' On a dictionary, FirstOrDefault returns an empty pair with Key 0 when no theory
            ' subject lists this subject as one of its labs. That is why only keys above 0 count
            ' as a match.
            Dim grupoLaboratorio As Integer = detallesLaboratorios.FirstOrDefault(Function(x) x.Value.Contains(claveMateria)).Key

            ' Si existe una clave para el laboratorio, muéstra los grupos de turnos del laboratorio que no están usados
            If grupoLaboratorio > 0 Then

                Dim laboratorios As List(Of Integer) = detallesLaboratorios(grupoLaboratorio)

                ' For a lab subject, this collects the group keys the student already holds in the
                ' labs of the same theory subject. The next filter drops groups with those keys.
                ' Example: theory 100 has labs 101 and 102, and the student holds 101 in group 2,
                ' so group 2 is removed from the choices for 102.
                Dim materiasAlumno As List(Of String) = (From m In alumno.LMaterias
                                      Where laboratorios.Contains(m.Clave)).Select(Function(m) m.LGrupos(0).Clave).ToList()

                gruposDisponibles = gruposDisponibles.Where(Function(g) Not materiasAlumno.Contains(g.Clave))
            End If


        End If

        ' The Where filters above are deferred, so Disponible and the lab exclusion are evaluated
        ' here, when this student is placed. OrderByDescending keeps the original order among
        ' ties, so with equal free seats the earlier group in LGrupos wins.
        Dim grupo As Grupo = gruposDisponibles.OrderByDescending(Function(g) g.LugaresDisponibles()).FirstOrDefault()

        ' Nothing means no group has room, or every open group was excluded by the lab filter. The
        ' failure is logged and the other students go on.
        If grupo IsNot Nothing Then
            alumno.LMateriasAdd(materia, grupo)
            Return True
        Else
            listaErrores.Add($"[Clave: {alumno.Clave}, Nombre: {alumno.Nombre}, Carrera: {alumno.Carrera.Nombre}, Plan: {alumno.Plan}, Paquete: {alumno.Paquete}] El alumno no pudo inscribir la materia {materia.Clave} - {materia.Nombre} debido a la falta de cupos o conflicto de grupos Tipo 9.")

            Return False
        End If
    End Function

    ' Insertamos los datos de los alumnos que ingresaron, sus materias y sus grupos en la bd
    ' Paso 3
    Private Function InsertarDatosInscripciones()
        ' Variables
        Dim error_inscripciones As Boolean = False

        ' Limpiamos la tabla
        ConsultasSQL.EliminaAlumnosxPaquetesTE(ciclo, periodo)

        ' Hacemos los recorridos
        For Each alumno In listaAlumnos
            ' Rows for this cycle and period were deleted just above, so a rerun replaces them.
            ' Every insert is attempted even after one fails.
            For Each materia In alumno.LMaterias
                If Not ConsultasSQL.InsertaAlumnosxPaquetesTE(alumno, materia, ciclo, periodo, listaErrores) Then
                    error_inscripciones = True
                End If
            Next
        Next

        ' Manejamos los errores
        If error_inscripciones Then
            ManejoError("Ocurrió un error al insertar los horarios de los alumnos. Por favor, inténtelo nuevamente.")
            Return False
        End If

        Return True
    End Function

    ' Regresa el número de equipo según la posición en el panel
    Private Function RegresaNumeroEquipo(col As Short, ren As Short) As Short
        ' There are three panels per row, numbered from 0. Row 1, column 2 gives 3 * 1 + 2 = 5.
        Dim num_equipo_actual As Short = (3 * ren) + col

        Return num_equipo_actual
    End Function

    Private Function AjustarNumeroPanelesxEquiposInicial() As Boolean
        ' Variables
        Dim col As Short = 0
        Dim ren As Short = 0
        Dim limite_ren As Short = 2
        Dim nombre_equipo As Short = 1
        Dim primera_vuelta_completa As Boolean = False
        Dim num_equipo_actual As Short = 1

        ' Hacemos visible el panel que servira como modelo para los demás paneles
        TableLayoutPanel1.Visible = True
        ' The grid starts again with two rows, matching limite_ren = 2 above.
        ' EliminaPanelesExistentes does not shrink RowCount, so it is reset here.
        panel_principal.RowCount = 2

        ' Asignamos a los alumnos a sus respectivos grupos y horarios
        For Each paquete In listaPaquetes
            num_equipo_actual = RegresaNumeroEquipo(col, ren)

            InsertarAlumnoEnTableLayout(ren, col, nombre_equipo, limite_ren, num_equipo_actual, primera_vuelta_completa, paquete)
        Next

        panel_principal.Refresh()
        ' lv_anterior is the list of the last package placed; it goes from blue back to black once
        ' all packages are shown.
        ' It is still Nothing when no student received a package in the first run.
        If lv_anterior IsNot Nothing Then
            lv_anterior.ForeColor = Color.Black
            lv_anterior.Refresh()
        End If
    End Function

    ' Inserta un alumno en un panel
    Private Sub InsertarAlumnoEnTableLayout(ByRef ren As Short,
                                            ByRef col As Short,
                                            ByRef insertados As Short,
                                            ByRef limite_ren As Short,
                                            ByVal num_equipo_actual As Short,
                                            ByVal primera_vuelta_completa As Boolean,
                                            ByVal paquete As Paquete)
        Dim listaAlumnosPaquete As List(Of Alumno) = listaAlumnos.Where(Function(a) a.Carrera.Clave = paquete.Carrera.Clave AndAlso
                                                                             a.Paquete = paquete.Clave).ToList()


        ' Creamos los paneles donde se van a inscribir los alumnos
        Dim lista_nueva_creada As Boolean = False

        ' A package with no students never calls CreaActualizaTableLayouts, so lista_nueva_creada
        ' stays False. The position then does not advance, and the next package takes the same
        ' cell.
        For Each alumnoPaquete In listaAlumnosPaquete
            If CreaActualizaTableLayouts(ren, col, num_equipo_actual, primera_vuelta_completa, paquete, lista_nueva_creada) Then
                ' Llenamos el panel con la información
                InsertarAlumnoPanel(ren, col, num_equipo_actual, CStr(paquete.Clave), alumnoPaquete)

                ' Actualizamos el campo númerico de los alumnos
                tbxAlumnos.Text = CStr(insertados)

                ' insertados starts at 1 and is shown before the increment, so the box reads 1
                ' after the first student. It is ByRef, so the count keeps going across packages.
                insertados += 1
            End If
        Next

        ' Checamos los renglones
        If lista_nueva_creada Then
            ManejoRenglones(ren, col, limite_ren, num_equipo_actual, primera_vuelta_completa)
        End If
    End Sub

    ' Controla el manejo de renglones cuando se crean todos los lugares en pantalla
    Private Sub ManejoRenglones(ByRef ren As Short,
                                ByRef col As Short,
                                ByRef limite_ren As Short,
                                ByVal num_equipo_actual As Short,
                                ByVal primera_vuelta_completa As Boolean)

        ' Hubo modificaciones, hará falta un nuevo renglón
        col = CShort(col + 1)

        ' After the third column, placement wraps to column 0 of the next row. From (row 1, col 2)
        ' the next cell is (row 2, col 0).
        If col = 3 Then
            col = 0
            ren = CShort(ren + 1)
        End If

        num_equipo_actual = RegresaNumeroEquipo(col, ren)

        ' Once the next number passes the package count, placement restarts at (0, 0) and no more
        ' grid rows are added.
        If num_equipo_actual > listaPaquetes.Count Then
            ' Se reinicia el ciclo
            col = 0
            ren = 0
            primera_vuelta_completa = True
            num_equipo_actual = RegresaNumeroEquipo(col, ren)
        ElseIf Not primera_vuelta_completa Then
            ' Reaching the last grid row adds one more. With limite_ren 2, moving to row 2 raises
            ' RowCount to 3 and limite_ren to 3.
            If ren = limite_ren Then
                panel_principal.RowCount += 1

                limite_ren += 1
            End If
        End If
    End Sub

    ' Crea y llena los paneles donde van los alumnos
    Private Sub InsertarAlumnoPanel(ren As Short,
                                    col As Short,
                                    num_equipo_actual As Short,
                                    paquete As String,
                                    alumno As Alumno)

        ' Llenamos los datos
        Dim controlActual As Control = panel_principal.GetControlFromPosition(col, ren)
        ' Every package panel keeps its label at (0, 0) and its list view at (0, 1).
        Dim listaAlumnos As ListView = CType(CType(controlActual, TableLayoutPanel).GetControlFromPosition(0, 1), ListView)
        Dim totalAlumnosLista As Short = CShort(listaAlumnos.Items.Count)


        ' Creamos los elementos y damos valores asignados a su respectivo grupo
        ' Numero de alumno
        listaAlumnos.Items.Add((totalAlumnosLista + 1).ToString(), alumno.Clave)

        ' Numero de paquete
        listaAlumnos.Items(totalAlumnosLista).SubItems.Add(paquete)

        ' Nombre del alumno
        listaAlumnos.Items(totalAlumnosLista).SubItems.Add(alumno.Nombre)

        ' The whole run happens on the UI thread. Update repaints the grid and list right away
        ' instead of waiting until the assignment ends.
        panel_principal.Update()
        listaAlumnos.Update()
        listaAlumnos.Focus()
        listaAlumnos.Select()
        listaAlumnos.Items(listaAlumnos.Items.Count - 1).Selected = True
    End Sub

    ' Controla la creacion o actualizacion de paneles
    Private Function CreaActualizaTableLayouts(ByRef ren As Short,
                                               ByRef col As Short,
                                               ByVal indice_nombre As Short,
                                               ByVal primera_vuelta_completa As Boolean,
                                               ByVal paquete As Paquete,
                                               ByRef nuevo As Boolean) As Boolean

        ' Variables para verificar existencia
        Dim control_actual As Control = Nothing
        Dim verificador As Boolean = True
        Dim list_actual As ListView = Nothing

        ' Verificamos si el control existe
        Try
            ' A lookup that throws is treated like an empty cell, and a new panel is created
            ' there.
            control_actual = panel_principal.GetControlFromPosition(col, ren)
        Catch gen_ex As Exception
            verificador = False
        End Try

        ' Verificamos si existe el panel de la actual posición
        If control_actual IsNot Nothing OrElse (verificador AndAlso (ren = 0 AndAlso col = 0)) Then
            ' An existing panel is relabelled for this package. Cell (0, 0) holds the designer
            ' template TableLayoutPanel1, so the first package reuses it instead of creating a
            ' panel.
            If Not primera_vuelta_completa Then
                ' Actualizamos los datos del paquete existente
                Dim nuevoPanel As TableLayoutPanel = CType(control_actual, TableLayoutPanel)
                Dim lab_paquete As Label = CType(nuevoPanel.GetControlFromPosition(0, 0), Label)

                ' Label and list names carry the panel number, so each one in the grid is
                ' distinct.
                lab_paquete.Name = "lab_paquete" & indice_nombre.ToString()
                lab_paquete.Text = String.Format("{0} Paquete No.{1}", paquete.Carrera.Nombre, paquete.Clave)

                list_actual = TryCast(nuevoPanel.GetControlFromPosition(0, 1), ListView)
                list_actual.Name = "lv_paquete" & indice_nombre.ToString()
                list_actual.ForeColor = Color.Blue
                TableLayoutPanel1.Visible = True
                ' The current package's list is kept so the next new panel can turn it black; only
                ' the newest list stays blue.
                lv_anterior = list_actual
                nuevo = True
            End If

        ElseIf Not verificador OrElse control_actual Is Nothing Then
            If Not primera_vuelta_completa Then

                ' The previous package's list goes back to black before the new panel is created.
                lv_anterior.ForeColor = Color.Black

                ' Creamos un nuevo grupo
                Dim nuevo_panel As TableLayoutPanel = CreaPanelesNuevos("lab_paquete" & indice_nombre.ToString(), "lv_paquete" & indice_nombre.ToString(),
                                                                          indice_nombre.ToString(), lv_anterior)

                ' Debemos agregar el panel al principal
                panel_principal.Controls.Add(nuevo_panel, col, ren)
                nuevo = True
            End If

            verificador = True
        End If

        Return verificador
    End Function

    ' Crea nuevos paneles de lista de alumnos
    Private Function CreaPanelesNuevos(ByVal lab_nom1 As String,
                                       ByVal name_list As String,
                                       ByVal indice As String,
                                       ByRef lv_actual As ListView) As TableLayoutPanel
        ' Primero, creamos el table layout panel con todas sus propiedades
        Dim nuevoPanel As TableLayoutPanel = New TableLayoutPanel With {
                                                                .Size = TableLayoutPanel1.Size,
                                                                .Margin = TableLayoutPanel1.Margin,
                                                                .ColumnCount = TableLayoutPanel1.ColumnCount,
                                                                .RowCount = TableLayoutPanel1.RowCount,
                                                                .Name = "panel_equipo" & indice,
                                                                .Font = TableLayoutPanel1.Font
                                                                }

        ' The new panel copies the template's size and row and column styles, so every package
        ' panel lines up with cell (0, 0). The label goes in row 0 and the list in row 1, the
        ' positions other methods read back.
        nuevoPanel.ColumnStyles.Add(New ColumnStyle(TableLayoutPanel1.ColumnStyles(0).SizeType,
                                                    TableLayoutPanel1.ColumnStyles(0).Width))
        nuevoPanel.RowStyles.Add(New RowStyle(TableLayoutPanel1.RowStyles(0).SizeType,
                                                    TableLayoutPanel1.RowStyles(0).Height))
        nuevoPanel.RowStyles.Add(New RowStyle(TableLayoutPanel1.RowStyles(1).SizeType,
                                                    TableLayoutPanel1.RowStyles(1).Height))

        ' Ahora creamos los controles que agregamos al nuevo panel
        Dim lab_paquete =
            New Label With {
                    .Name = lab_nom1,
                    .Text = "Paquete No. " & indice,
                    .Size = New Size(367, 17),
                    .TextAlign = ContentAlignment.MiddleCenter
        }
        nuevoPanel.Controls.Add(lab_paquete, 0, 0)

        ' Creamos el listView
        lv_actual = CreaListView(name_list)
        ' lv_actual is ByRef, so the caller's lv_anterior now points at the new list view.
        nuevoPanel.Controls.Add(lv_actual, 0, 1)

        Return nuevoPanel
    End Function

    ' Crea una vista de lista
    Private Function CreaListView(ByVal name_list As String) As ListView
        Dim nuevoListView = New ListView With {
                                            .HeaderStyle = ColumnHeaderStyle.Nonclickable,
                                            .BorderStyle = lv_grupo0.BorderStyle
                                            }

        ' New lists take their columns from the designer list lv_grupo0, so the template and the
        ' copies show the same headers.
        nuevoListView.Columns.Add(lv_grupo0.Columns(0).Name,
                                  lv_grupo0.Columns(0).Text, lv_grupo0.Columns(0).Width,
                                  HorizontalAlignment.Center, "0")
        nuevoListView.Columns.Add(lv_grupo0.Columns(1).Name,
                                  lv_grupo0.Columns(1).Text, lv_grupo0.Columns(1).Width,
                                  HorizontalAlignment.Left, "1")
        nuevoListView.Columns.Add(lv_grupo0.Columns(2).Name,
                                  lv_grupo0.Columns(2).Text, lv_grupo0.Columns(2).Width,
                                  HorizontalAlignment.Left, "2")

        nuevoListView.FullRowSelect = lv_grupo0.FullRowSelect
        nuevoListView.GridLines = lv_grupo0.GridLines
        nuevoListView.LabelWrap = lv_grupo0.Scrollable
        nuevoListView.MultiSelect = lv_grupo0.MultiSelect
        nuevoListView.Scrollable = lv_grupo0.Scrollable
        nuevoListView.Name = name_list
        nuevoListView.Size = lv_grupo0.Size
        nuevoListView.View = lv_grupo0.View
        nuevoListView.HeaderStyle = lv_grupo0.HeaderStyle
        nuevoListView.BackColor = Color.White
        ' New lists start blue, marking the package being filled.
        nuevoListView.ForeColor = Color.Blue

        Return nuevoListView
    End Function

    ' Elimina los paneles existentes
    Private Sub EliminaPanelesExistentes()
        ' Eliminamos todos los panels que se muestran en el form
        ' Hacemos invisible el panel que rige el layout de todos los demás
        TableLayoutPanel1.Visible = False
        ' The template is hidden while the grid is emptied; AjustarNumeroPanelesxEquiposInicial
        ' makes it visible again.
        TableLayoutPanel1.Refresh()

        ' Ahora, si habrán de borrarse todos los paneles excepto el principal
        For i As Short = 0 To panel_principal.RowCount - 1 Step 1
            For j As Short = 0 To panel_principal.ColumnCount - 1 Step 1
                Dim control_actual As TableLayoutPanel = TryCast(panel_principal.GetControlFromPosition(j, i), TableLayoutPanel)

                If control_actual Is Nothing Then
                    Continue For
                End If

                Dim list_view_actual As ListView = TryCast(control_actual.GetControlFromPosition(0, 1), ListView)

                ' Si es el primer control, solamente borramos a sus alumnos
                If j = 0 AndAlso i = 0 Then
                    ' Borramos los alumnos
                    list_view_actual.Clear()
                    ' ListView.Clear removes the columns as well as the items, so the template
                    ' list needs its three columns added back.
                    list_view_actual.Columns.Add("H0", "No.", 25, HorizontalAlignment.Center, "0")
                    list_view_actual.Columns.Add("H1", "Paquete", 40, HorizontalAlignment.Center, "1")
                    list_view_actual.Columns.Add("H2", "Alumno", 210, HorizontalAlignment.Left, "3")
                Else
                    ' Borramos todos los controles que hay dentro de éste
                    Dim leyenda = control_actual.GetControlFromPosition(0, 0)

                    If leyenda IsNot Nothing Then
                        leyenda.Text = ""
                        leyenda.Dispose()
                    End If

                    If control_actual.GetControlFromPosition(0, 1) IsNot Nothing Then
                        list_view_actual.Clear()
                        control_actual.GetControlFromPosition(0, 1).Dispose()
                    End If

                    ' Every other panel is disposed, which also removes it from panel_principal.
                    ' The template at (0, 0) is kept because new panels copy their layout from it.
                    control_actual.Dispose()
                End If
            Next
        Next
    End Sub

#Region "Manejo de errores"

    ' Termina el proceso con la información necesaria
    Private Sub TerminarProceso(correcto As Boolean, mensaje As String, Optional titulo As String = "")
        ' The log is written first, because InicializarPantalla replaces listaErrores.
        If listaErrores.Count > 0 Then
            GuardarNota()
        End If

        ' Si se hicieron las inscripciones completamente, mostramos mensaje de exito
        If correcto Then
            ' A completed stop, such as a cancel, resets the screen and clears the selections; an
            ' error keeps them.
            Mensajes.MensajeInformacion(mensaje, titulo)
            InicializarPantalla(True)
        Else
            ManejoError(mensaje)
        End If

    End Sub

    Private Sub ManejoError(mensaje As String)
        Mensajes.MensajeError(mensaje)
        ' Selections are kept so the user can correct the input and retry without choosing
        ' everything again.
        InicializarPantalla(False)
    End Sub

    Private Sub GuardarNota()
        Dim nota As String = ""

        For Each error_msg In listaErrores
            nota = nota & error_msg & vbCrLf
        Next

        ' Creamos la nota
        Dim rutaEscritorio As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)

        Dim rutaCompleta = Path.Combine(rutaEscritorio, "LOG ASIGNACIÓN PAQUETES.txt")

        ' The desktop file is overwritten on every run and holds one line per error.
        File.WriteAllText(rutaCompleta, nota)

        Mensajes.MensajeInformacion("Durante el proceso de asignación, algunos alumnos no pudieron inscribir total o parcialmente su paquete. Se ha generado un registro con los errores detectados, y se ha guardado en la ubicación:" & vbCrLf & rutaCompleta, "LOG ASIGNACION DE PAQUETES")

    End Sub

#End Region

#Region "Manejo de Pantalla"

    ' Inicializa la pantalla
    Private Sub InicializarPantalla(limpiarSelecciones As Boolean)
        ' Obtenemos los diferentes controles por grupos para hacer mas rápido y sencillo el manejo

        Dim cbxArr() As ComboBox = {cbxCarreras, cbxCiclos, cbxPeriodos, cbxGeneracion, cbxNivel}

        Dim chkArr() As CheckBox = {chbAsignarPaquetes, chbUsarPaquetesAsignados, chbCambioInterno, chbCambioJALVIVIO}

        ' Limpiamos las listas
        listaPaquetes = New List(Of Paquete)
        ' New lists are made on every reset, so nothing from an earlier run, including
        ' listaErrores, carries into the next one.
        listaAlumnos = New List(Of Alumno)
        listaErrores = New List(Of String)

        labEspera.Visible = False

        ' Pasamos los controles 
        HabilitarControles(cbxArr, True)
        HabilitarControles(chkArr, True)

        If limpiarSelecciones Then
            ' Setting index 0 raises SelectedIndexChanged, which clears the dependent fields and
            ' combos: career, cycle with periods, and generation with level. Each combo needs at
            ' least its placeholder row, so the constructor must have filled them before Load.
            cbxCarreras.SelectedIndex = 0
            cbxCiclos.SelectedIndex = 0
            cbxGeneracion.SelectedIndex = 0

            chbAsignarPaquetes.CheckState = CheckState.Unchecked
            chbUsarPaquetesAsignados.CheckState = CheckState.Unchecked

            LimpiarDataSourceCombobox(cbxPeriodos)
            LimpiarDataSourceCombobox(cbxNivel)
        End If

        ' Si existen paneles, los eliminamos
        EliminaPanelesExistentes()

        CambiarAccionBoton(ACCION.ASIGNAR)
    End Sub

    ' Controla la pantalla durante el proceso
    Private Sub PantallaModoProceso()

        Dim cbxArr() As ComboBox = {cbxCarreras, cbxCiclos, cbxPeriodos, cbxGeneracion, cbxNivel}

        Dim chkArr() As CheckBox = {chbAsignarPaquetes, chbUsarPaquetesAsignados, chbCambioInterno, chbCambioJALVIVIO}

        Dim btnArr() As Button = {btnAsignar}

        ' Pasamos los controles
        HabilitarControles(cbxArr, False)
        HabilitarControles(chkArr, False)
        HabilitarControles(btnArr, False)

        ' Mostramos el label correcto
        labEspera.Visible = True
    End Sub

    ' Controla la pantalla para los resultados
    Private Sub PantallaModoResultados()
        ' Mostramos el número de Alumnos que aparecen en la pantalla
        lbNumAlumnos.Visible = True
        tbxAlumnos.Visible = True
        tbxAlumnos2.Visible = True
        lbNumAlumnos2.Visible = True

        ' Regresamos la label que estaba al principio a invisible
        labEspera.Visible = False

        ' Cambiamos la acción del botón
        CambiarAccionBoton(ACCION.REINICIAR)
    End Sub

    ' Habilta los controles
    Private Sub HabilitarControles(ByVal controles() As Control, habilitar As Boolean)
        ' ComboBox(), CheckBox() and Button() arrays can be passed as Control() because arrays of
        ' reference types are covariant. The method only reads from the array, which keeps that
        ' valid.
        For Each ctrl As Control In controles
            ctrl.Enabled = habilitar
        Next
    End Sub

    ' Limpia el datasource de un combobox y lo deshabilita
    Private Sub LimpiarDataSourceCombobox(combobox As ComboBox)
        ' DataSource must be cleared first, because Items.Clear throws while the combo is
        ' data-bound.
        combobox.DataSource = Nothing
        combobox.Items.Clear()
        combobox.Enabled = False
    End Sub

    ' Cambia la acción de un botón
    Private Sub CambiarAccionBoton(ByVal accion As ACCION)
        accionBoton = accion

        If accion = ACCION.REINICIAR Then
            btnAsignar.Text = "Nueva asignación"
        Else
            btnAsignar.Text = "Asigna grupos"
        End If

        ' This re-enables the button that PantallaModoProceso disabled, so it can start the next
        ' run or the restart.
        btnAsignar.Enabled = True
    End Sub

#End Region

#End Region

End Class
