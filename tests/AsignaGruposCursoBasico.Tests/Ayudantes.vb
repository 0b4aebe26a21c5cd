Imports System.IO
Imports System.Reflection
Imports System.Data.SqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A SQL Server stand-in (stubs/SqlServerStandIn) for one test: a free port, a fresh SQLite file and
''' the project's schema, with ConsultasSQL pointed at it.
''' </summary>
Public Class Servidor
    Implements IDisposable

    Public ReadOnly Cadena As String
    Private ReadOnly proceso As Process
    Private ReadOnly archivo As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")

    Public Sub New(ParamArray sentencias As String())
        Dim raiz As DirectoryInfo = New FileInfo(GetType(Servidor).Assembly.Location).Directory
        While Not Directory.Exists(Path.Combine(raiz.FullName, "stubs"))
            raiz = raiz.Parent
        End While
        Dim standIn As String = Path.Combine(raiz.FullName, "stubs", "SqlServerStandIn", "bin", "Debug", "net10.0", "SqlServerStandIn.dll")
        Dim esquema As String = Path.Combine(raiz.FullName, "src", "BaseDatos.sql")

        proceso = Process.Start(New ProcessStartInfo("dotnet", $"""{standIn}"" --port 0 ""{archivo}"" ""{esquema}""") With {
                                .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim linea As String = proceso.StandardOutput.ReadLine()
        Cadena = $"Data Source=127.0.0.1,{linea.Split(":"c).Last()};Initial Catalog=CursoBasico;User ID=prueba;Password=prueba"
        ConsultasSQL.sqlConexion = Cadena

        For Each sentencia In sentencias
            Consultar(sentencia)
        Next
    End Sub

    Public Function Consultar(sql As String) As DataTable
        Dim tabla As New DataTable()
        ConsultasSQL.ConsultaDatos(tabla, sql)
        Return tabla
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        proceso.Kill()
        proceso.WaitForExit()
        File.Delete(archivo)
    End Sub
End Class

''' <summary>
''' Answers the program's message boxes and dialogs from a timer while they are open: each message is
''' recorded as "TITULO: texto", a question takes the next answer of Respuestas (Sí when none is left),
''' and any other modal form goes to its action in Acciones.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String)
    Public ReadOnly Respuestas As New Queue(Of Boolean)
    Public ReadOnly Acciones As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly atendidos As New HashSet(Of Form)
    Private WithEvents reloj As New Timer With {.Interval = 50}

    Public Sub New()
        reloj.Start()
    End Sub

    Private Sub Reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        Dim modal As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not atendidos.Contains(f))
        If modal Is Nothing Then Return
        atendidos.Add(modal)

        If modal.GetType().Name <> "MessageBoxForm" Then
            ' Run from the message loop, so that the timer still ticks in the dialogs that the action opens
            modal.BeginInvoke(Acciones(modal.GetType()), modal)
            Return
        End If

        Mensajes.Add(modal.Text & ": " & CStr(modal.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(modal)))
        ' The buttons are OK alone, or Yes and No in that order
        Dim botones As List(Of Button) = modal.Controls.OfType(Of Button)().ToList()
        botones(If(botones.Count = 1 OrElse Respuestas.Count = 0 OrElse Respuestas.Dequeue(), 0, 1)).PerformClick()
    End Sub

    ''' <summary>Pumps messages until the condition holds (at most 10 s).</summary>
    Public Shared Sub Esperar(condicion As Func(Of Boolean))
        Dim limite As Date = Date.Now.AddSeconds(10)
        While Not condicion() AndAlso Date.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
        reloj.Dispose()
        For Each forma In atendidos
            forma.Dispose()
        Next
    End Sub
End Class

''' <summary>Rows shared by the tests and the steps that drive the assignment screen.</summary>
Public Module Escenario
    ' Careers 001 and 002 (001 with its labs), cycles up to 2025-2026 with AGO-DIC active and first in order
    Public ReadOnly Basicos As String() = {
        "INSERT INTO Carreras VALUES ('001', 'ENFERMERÍA', 'L'), ('002', 'NUTRICIÓN', 'T'), ('003', 'POSGRADO', 'M')",
        "INSERT INTO PlanesEstudios VALUES ('001', 2019, 1), ('002', 2019, 1), ('003', 2019, 1)",
        "INSERT INTO CiclosEscolares VALUES ('2022-2023', 'AGO-DIC'), ('2023-2024', 'AGO-DIC'), ('2024-2025', 'AGO-DIC'),
             ('2025-2026', 'AGO-DIC'), ('2025-2026', 'ENE-JUN'), ('2025-2026', 'VERANO')",
        "INSERT INTO DetallesPeriodos VALUES ('AGO-DIC', 1, 1), ('ENE-JUN', 2, 1), ('VERANO', 3, 0)"}

    ' A student of generation 2025; status 1 in semester 0 is level 1
    Public Function Alumno(clave As String, carrera As String, Optional paquete As Integer = 0, Optional tipoIngreso As Integer = 1,
                           Optional estatus As Integer = 1, Optional semestre As Integer = 0) As String
        Return $"INSERT INTO Alumnos VALUES ('{clave}', 'ALUMNO {clave}');
                 INSERT INTO AlumnosCarreras VALUES ('{clave}', '{carrera}', 2019, 2025, {estatus}, {tipoIngreso}, 'L', {paquete});
                 INSERT INTO AlumnosDatosFacultad VALUES ('{clave}', '{carrera}', 2019, 2025, {semestre})"
    End Function

    Public Function Paquete(carrera As String, clave As Integer, capacidad As Integer, Optional nivel As Integer = 1) As String
        Return $"INSERT INTO AlumnosPaqueteCarrera (clave_carrera, clave_paquete, Total_Alumnos, nivel) VALUES ('{carrera}', {clave}, {capacidad}, {nivel})"
    End Function

    ' A group of a subject in 2025-2026 AGO-DIC, offered to a package of level 1
    Public Function Grupo(carrera As String, paquete As Integer, materia As Integer, claveGrupo As Integer, capacidad As Integer, Optional inscritos As Integer = 0) As String
        Return $"INSERT INTO Materias SELECT '{carrera}', {materia}, 'MATERIA {materia}', 0 WHERE NOT EXISTS (SELECT 1 FROM Materias WHERE clave_materia = {materia});
                 INSERT INTO Grupos SELECT '2025-2026', 'AGO-DIC', '{carrera}', {materia}, {claveGrupo}, {capacidad}, {inscritos}
                     WHERE NOT EXISTS (SELECT 1 FROM Grupos WHERE clave_materia = {materia} AND clave_grupo = {claveGrupo});
                 INSERT INTO PaquetesGrupos VALUES ('2025-2026', 'AGO-DIC', '{carrera}', 1, {paquete}, '{carrera}', {materia}, {claveGrupo})"
    End Function

    ''' <summary>Opens the assignment screen as Sub Main does and answers its opening warning; the error log needs the desktop folder.</summary>
    Public Function AbrirAsignacion(servidor As Servidor, dialogos As Dialogos, Optional facultad As String = "010") As FAsignarGrupos
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim forma As New FAsignarGrupos(servidor.Cadena, "prueba", facultad)
        forma.Show()
        Dialogos.Esperar(Function() dialogos.Mensajes.Count > 0)
        Return forma
    End Function

    Public Sub Elegir(combo As ComboBox, valor As String)
        combo.SelectedIndex = Enumerable.Range(0, combo.Items.Count).First(Function(i) CType(combo.Items(i), DataRowView)(0).ToString() = valor)
    End Sub

    ''' <summary>Chooses career, generation 2025, level 1, the cycle and period and an option, then runs "Asigna grupos".</summary>
    Public Sub Asignar(forma As FAsignarGrupos, carrera As String, usarAsignados As Boolean, Optional periodo As String = "AGO-DIC")
        Elegir(forma.cbxCarreras, carrera)
        Elegir(forma.cbxGeneracion, "2025")
        Elegir(forma.cbxNivel, "1")
        Elegir(forma.cbxCiclos, "2025-2026")
        Elegir(forma.cbxPeriodos, periodo)
        If usarAsignados Then forma.chbUsarPaquetesAsignados.Checked = True Else forma.chbAsignarPaquetes.Checked = True
        forma.btnAsignar.PerformClick()
    End Sub

    ''' <summary>Student key and package of every row in the result panels.</summary>
    Public Function Resultados(forma As FAsignarGrupos) As Dictionary(Of String, String)
        Return forma.panel_principal.Controls.OfType(Of TableLayoutPanel)().
            SelectMany(Function(p) p.Controls.OfType(Of ListView)()).
            SelectMany(Function(l) l.Items.Cast(Of ListViewItem)()).
            ToDictionary(Function(i) i.ImageKey, Function(i) i.SubItems(1).Text)
    End Function

    ''' <summary>A click on a cell of the packages grid, as the grid's CellClick delivers it.</summary>
    Public Sub ClicCelda(forma As FGeneraPaquetes, columna As String, fila As Integer)
        GetType(FGeneraPaquetes).GetMethod("DGVPaquetes_CellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(forma, {forma.DGVPaquetes, New DataGridViewCellEventArgs(forma.DGVPaquetes.Columns(columna).Index, fila)})
    End Sub

    Public Function PaquetesGuardados(servidor As Servidor) As Dictionary(Of String, Integer)
        Return servidor.Consultar("SELECT clave_unica, no_paquete FROM AlumnosCarreras").Rows.Cast(Of DataRow)().
            ToDictionary(Function(r) CStr(r(0)), Function(r) CInt(r(1)))
    End Function
End Module
