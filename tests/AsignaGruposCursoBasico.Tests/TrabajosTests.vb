Imports System.IO

''' <summary>One test for each job of ../shared/JOBS.md, through its screen as Sub Main creates it.</summary>
Public Class TrabajosTests

    ''' <summary>
    ''' Checks the lists the screen loads from the database. Each combo starts with "Seleccionar",
    ''' careers end with "Todas Las Carreras" and leave out 003, and cycles and generations come
    ''' newest first: three cycles and four generations.
    ''' </summary>
    <Fact>
    Public Sub PantallaDeAsignacion_LlenaSusCombos()
        Using servidor As New Servidor(Basicos), dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            ' The opening warning is the message that AbrirAsignacion waited for.
            Assert.StartsWith("ADVERTENCIA: Antes de realizar este proceso", dialogos.Mensajes(0))
            Dim textos = Function(c As ComboBox) c.Items.Cast(Of DataRowView)().Select(Function(r) r(1).ToString()).ToList()

            Assert.Equal({"Seleccionar", "ENFERMERÍA", "NUTRICIÓN", "Todas Las Carreras"}, textos(forma.cbxCarreras))
            Assert.Equal({"Seleccionar", "2025-2026", "2024-2025", "2023-2024"}, textos(forma.cbxCiclos))
            Assert.Equal({"Seleccionar", "2025", "2024", "2023", "2022"}, textos(forma.cbxGeneracion))

            Elegir(forma.cbxCiclos, "2025-2026")
            ' Only the periods of the chosen cycle are listed; VERANO, whose DetallesPeriodos row
            ' ends in 0, is not.
            Assert.Equal({"Seleccionar", "AGO-DIC", "ENE-JUN"}, textos(forma.cbxPeriodos))
            ' The students are added after the screen opened, so choosing the generation must
            ' query again: status 1 in semester 0 gives level 1, and status 12 in semester 3 gives
            ' level 3.
            servidor.Consultar(Alumno("1", "001"))
            servidor.Consultar(Alumno("2", "001", estatus:=12, semestre:=3))
            Elegir(forma.cbxGeneracion, "2025")
            ' The order of the levels after "Seleccionar" is not asserted, so they are sorted
            ' first.
            Assert.Equal({"Seleccionar", "1", "3"}, textos(forma.cbxNivel).Take(1).Concat(textos(forma.cbxNivel).Skip(1).OrderBy(Function(t) t)))
        End Using
    End Sub

    ''' <summary>
    ''' Four students go into packages of 2 and 1 places. One is left out, reported as ALUMNOS
    ''' OMITIDOS and stored with package 0; the other three fill package 1 twice and package 2 once.
    ''' </summary>
    <Fact>
    Public Sub AsignarPaquetes_RespetaCapacidadGuardaYMuestra()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 2), Paquete("001", 2, 1),
                                                       Alumno("1", "001"), Alumno("2", "001"), Alumno("3", "001"), Alumno("4", "001")}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            dialogos.Acciones(GetType(FListadoAlumnos)) = Sub(f) CType(f, FListadoAlumnos).btnTerminar.PerformClick()
            ' Sí to go on without the student left out, Sí to save, No to enrolment
            dialogos.Respuestas.Enqueue(True) : dialogos.Respuestas.Enqueue(True) : dialogos.Respuestas.Enqueue(False)

            Asignar(forma, "001", False)

            Dim guardados = PaquetesGuardados(servidor)
            Assert.Equal({0, 1, 1, 2}, guardados.Values.OrderBy(Function(p) p))
            Assert.Contains(dialogos.Mensajes, Function(m) m.StartsWith("ALUMNOS OMITIDOS"))
            ' The result panels must show exactly the students stored with a package above 0, each
            ' with its stored number.
            Assert.Equal(guardados.Where(Function(g) g.Value > 0).ToDictionary(Function(g) g.Key, Function(g) g.Value.ToString()), Resultados(forma))
            ' 3 equals the 2 + 1 places, all of them filled, and 4 equals the students of the
            ' generation.
            Assert.Equal("3", forma.tbxAlumnos.Text)
            Assert.Equal("4", forma.tbxAlumnos2.Text)

            ' "Nueva asignación" resets the screen; a run without a cycle stops with its warning
            forma.btnAsignar.PerformClick()
            Assert.Equal(0, forma.cbxCarreras.SelectedIndex)
            ' Clears the stored packages so that any save made by the next, incomplete run would
            ' show up in the check below.
            servidor.Consultar("UPDATE AlumnosCarreras SET no_paquete = 0")
            Elegir(forma.cbxCarreras, "001")
            ' After the reset only the career is chosen, so the run stops at the missing cycle
            ' before touching any student.
            forma.btnAsignar.PerformClick()
            Assert.Equal("SELECCIÓN REQUERIDA: Es necesario seleccionar un ciclo escolar.", dialogos.Mensajes.Last())
            Assert.All(PaquetesGuardados(servidor).Values, Sub(p) Assert.Equal(0, p))
        End Using
    End Sub

    ''' <summary>
    ''' When stored packages are used, the assignment keeps them as they are across all careers
    ''' ("0"), even though two students share package 2 of 001, whose capacity is 1.
    ''' </summary>
    <Fact>
    Public Sub UsarPaquetesAsignados_ConservaLosGuardados()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 1), Paquete("001", 2, 1), Paquete("002", 1, 1),
                                                       Alumno("1", "001", 2), Alumno("2", "001", 2), Alumno("3", "002", 1)}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            ' The one queued answer is No; any further question gets Sí.
            dialogos.Respuestas.Enqueue(False)

            Asignar(forma, "0", True)

            Assert.Equal(New Dictionary(Of String, String) From {{"1", "2"}, {"2", "2"}, {"3", "1"}}, Resultados(forma))
            Assert.Equal(New Dictionary(Of String, Integer) From {{"1", 2}, {"2", 2}, {"3", 1}}, PaquetesGuardados(servidor))
            ' Nothing is saved in this mode, so the save confirmation never appears.
            Assert.DoesNotContain(dialogos.Mensajes, Function(m) m.StartsWith("PAQUETES GUARDADOS"))
        End Using
    End Sub

    ''' <summary>
    ''' Enrolment of two level 1 students: subject 101 has group 1 with 3 of its 5 places taken and
    ''' an empty group 2, and subjects 102 and 103 are the labs of 101.
    ''' </summary>
    <Fact>
    Public Sub Inscribir_GrupoConMasLugaresLaboratoriosYCopiaMasiva()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 2), Alumno("1", "001", estatus:=12, semestre:=1), Alumno("2", "001", estatus:=12, semestre:=1),
                                                       Grupo("001", 1, 101, 1, 5, 3), Grupo("001", 1, 101, 2, 5),
                                                       Grupo("001", 1, 102, 1, 5), Grupo("001", 1, 102, 2, 5),
                                                       Grupo("001", 1, 103, 1, 5), Grupo("001", 1, 103, 2, 5),
                                                       "INSERT INTO MateriasDetalleLaboratorio VALUES ('001', 101, 102), ('001', 101, 103)"}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            ' No answers are queued, so every question, enrolment included, is answered Sí.
            dialogos.Acciones(GetType(FListadoAlumnos)) = Sub(f) CType(f, FListadoAlumnos).btnTerminar.PerformClick()

            Asignar(forma, "001", False)

            ' ToDictionary throws on a repeated key, so this also checks one row per student and
            ' subject; the 6 rows are 2 students by 3 subjects.
            Dim grupos = servidor.Consultar("SELECT clave_unica, clave_materia, clave_grupo FROM AlumnosxPaquetes").Rows.Cast(Of DataRow)().
                ToDictionary(Function(r) $"{r(0)}-{r(1)}", Function(r) CStr(r(2)))
            Assert.Equal(6, grupos.Count)
            For Each clave In {"1", "2"}
                ' Group 2 of 101 has 5 free places against 2 in group 1, so both students go
                ' there, and the key comes back as the text "002". Each student's two labs of 101
                ' must land in different groups.
                Assert.Equal("002", grupos($"{clave}-101"))
                Assert.NotEqual(grupos($"{clave}-102"), grupos($"{clave}-103"))
            Next
            ' AlumnosInscripciones must hold the same student, subject and group as
            ' AlumnosxPaquetes, with the user passed by AbrirAsignacion in inscribio.
            Dim inscripciones = servidor.Consultar("SELECT clave_unica, clave_materia, clave_grupo, inscribio FROM AlumnosInscripciones")
            Assert.Equal(grupos, inscripciones.Rows.Cast(Of DataRow)().ToDictionary(Function(r) $"{r(0)}-{r(1)}", Function(r) CStr(r(2))))
            Assert.All(inscripciones.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal("prueba", r(3)))

            ' A new run over students who are already enrolled must stop with an error and add no
            ' enrolment rows.
            forma.btnAsignar.PerformClick()
            Asignar(forma, "001", False)
            Assert.StartsWith("ERROR: Hay alumnos que ya cuentan con inscripciones", dialogos.Mensajes.Last())
            Assert.Equal(6, servidor.Consultar("SELECT COUNT(*) FROM AlumnosInscripciones").Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub BitacoraDeErrores_EnElEscritorio()
        Dim bitacora As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "LOG ASIGNACIÓN PAQUETES.txt")
        ' The log is deleted first so that its lines come from this run only.
        File.Delete(bitacora)

        ' Stored packages are used here. Student 1 has package 1, which exists; student 2 has
        ' package 0 and student 3 has package 7, which does not exist, so only these two are
        ' logged.
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 5), Alumno("1", "001", 1), Alumno("2", "001", 0), Alumno("3", "001", 7)}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            Asignar(forma, "001", True, "ENE-JUN")

            Dim lineas As String() = File.ReadAllLines(bitacora)
            Assert.Equal(2, lineas.Length)
            Assert.Contains(lineas, Function(l) l.StartsWith("[Clave: 2,") AndAlso l.EndsWith("falta de paquetes disponibles."))
            Assert.Contains(lineas, Function(l) l.StartsWith("[Clave: 3,") AndAlso l.EndsWith("paquete inexistente."))
            ' The closing message names the full path of the log.
            Assert.Contains(dialogos.Mensajes, Function(m) m.StartsWith("LOG ASIGNACION DE PAQUETES") AndAlso m.EndsWith(bitacora))
        End Using
    End Sub

    ''' <summary>
    ''' Drives the package generator through load, add, edit, delete and save, and then through a
    ''' save that the server refuses.
    ''' </summary>
    <Fact>
    Public Sub GeneradorDePaquetes_CargaAgregaEditaEliminaYGuarda()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 3), Paquete("001", 2, 2), Paquete("001", 1, 9, 2), Paquete("002", 1, 4),
                                                       Alumno("1", "001"), Alumno("2", "001"), Alumno("3", "001"), Alumno("4", "001")}).ToArray()),
              dialogos As New Dialogos(), forma As New FGeneraPaquetes(servidor.Cadena)
            forma.Show()
            Elegir(forma.cbxCarreras, "001")
            forma.btnGenerar.PerformClick()
            ' The first Generar has no level yet and only warns.
            Assert.Equal("CAPTURA REQUERIDA: Es necesario capturar un nivel.", dialogos.Mensajes.Last())

            forma.tbxNivel.Text = "1"
            forma.btnGenerar.PerformClick()
            ' tbxTotalAl counts the four students and tbxActualAl sums the 3 + 2 places, shown red
            ' since 5 is not 4; the level 2 package and the 002 package are not loaded.
            Assert.Equal("4", forma.tbxTotalAl.Text)
            Assert.Equal("5", forma.tbxActualAl.Text)
            Assert.Equal(Color.Red, forma.tbxActualAl.BackColor)

            ' Sets the answer for the next FDatosPaquete dialog; each call replaces the previous
            ' action.
            Dim datos = Sub(clave As String, capacidad As String) dialogos.Acciones(GetType(FDatosPaquete)) =
                Sub(f)
                    Dim d = CType(f, FDatosPaquete)
                    d.tbxClave.Text = clave
                    d.tbxCapacidad.Text = capacidad
                    d.btnAceptar.PerformClick()
                End Sub

            ' Adds package 3 with 1 place. Then row 0, package 1, is edited into key 4 with 3
            ' places, and row 1, package 2, is deleted, so 3 + 1 = 4 places for 4 students turns
            ' the box white.
            datos("3", "1")
            forma.btnAgregarP.PerformClick()
            datos("4", "3")
            ClicCelda(forma, "editar", 0)
            ClicCelda(forma, "eliminar", 1)
            Assert.Equal("4", forma.tbxActualAl.Text)
            Assert.Equal(Color.White, forma.tbxActualAl.BackColor)

            ' With the list loaded, Generar saves it, and the rows of level 2 and of career 002
            ' stay as they were.
            forma.btnGenerar.PerformClick()
            Assert.Equal("PAQUETES GUARDADOS: Los paquetes fueron guardados correctamente.", dialogos.Mensajes.Last())
            Dim guardados = servidor.Consultar("SELECT clave_carrera, nivel, clave_paquete, Total_Alumnos FROM AlumnosPaqueteCarrera ORDER BY 1, 2, 3")
            Assert.Equal({"001 1 3 1", "001 1 4 3", "001 2 1 9", "002 1 1 4"}, guardados.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))

            ' A copy that the server refuses (a capacity over its limit of 9) keeps the stored packages
            servidor.Consultar("ALTER TABLE AlumnosPaqueteCarrera RENAME TO Anterior;
                                CREATE TABLE AlumnosPaqueteCarrera (id INT IDENTITY(1,1) NOT NULL PRIMARY KEY, clave_carrera VARCHAR(3) NOT NULL,
                                    clave_paquete SMALLINT NOT NULL, Total_Alumnos SMALLINT NOT NULL CHECK (Total_Alumnos < 10), nivel SMALLINT NOT NULL);
                                INSERT INTO AlumnosPaqueteCarrera SELECT * FROM Anterior")
            ' Reloads level 1 and adds package 5 with 10 places, which the rebuilt table's CHECK
            ' refuses on save.
            Elegir(forma.cbxCarreras, "001")
            forma.tbxNivel.Text = "1"
            forma.btnGenerar.PerformClick()
            datos("5", "10")
            forma.btnAgregarP.PerformClick()
            forma.btnGenerar.PerformClick()
            Assert.Equal("ERROR: Se produjo un error al guardar los paquetes. Por favor, inténtelo nuevamente.", dialogos.Mensajes.Last())
            ' Every stored row of every career and level is compared, so the failed save left no
            ' row missing or changed.
            Assert.Equal(guardados.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)),
                         servidor.Consultar("SELECT clave_carrera, nivel, clave_paquete, Total_Alumnos FROM AlumnosPaqueteCarrera ORDER BY 1, 2, 3").Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
        End Using
    End Sub

    ''' <summary>
    ''' FDatos needs no database: its values come back through the by-reference arguments of
    ''' Inicia_Dlg_NumEquipos, which returns True on Aceptar.
    ''' </summary>
    <Fact>
    Public Sub DialogoFDatos_AceptaNumerosYCancelaSinCambios()
        Using dialogos As New Dialogos()
            Dim llenar = Sub(f As FDatos, valor As String)
                             f.tb_cupo.Text = valor : f.tb_no_paquetes.Text = valor : f.tb_generacion.Text = valor
                             f.tb_rest.Text = "A" : f.tb_edif1.Text = "B" : f.tb_edif2.Text = "C"
                         End Sub
            ' The values start at 1 so that the write of 25 can be seen, and so that the later
            ' cancelled call can be shown to write nothing.
            Dim paquetes As Short = 1, cupo As Short = 1, generacion As Short = 1
            Dim rest As String = "", edif1 As String = "", edif2 As String = ""

            dialogos.Acciones(GetType(FDatos)) = Sub(f)
                                                     llenar(CType(f, FDatos), "25")
                                                     CType(f, FDatos).b_aceptar.PerformClick()
                                                 End Sub
            Assert.True(New FDatos().Inicia_Dlg_NumEquipos(New TableLayoutPanel(), paquetes, cupo, generacion, rest, edif1, edif2))
            Assert.Equal({25S, 25S, 25S}, {paquetes, cupo, generacion})
            Assert.Equal({"A", "B", "C"}, {rest, edif1, edif2})

            ' Empty boxes and a five-digit number that does not fit a Short must both keep the
            ' dialog open; only Cancelar closes it.
            dialogos.Acciones(GetType(FDatos)) = Sub(f)
                                                     llenar(CType(f, FDatos), "")
                                                     CType(f, FDatos).b_aceptar.PerformClick()
                                                     Assert.True(f.Visible)
                                                     ' Digits only, but above Short.MaxValue
                                                     llenar(CType(f, FDatos), "99999")
                                                     CType(f, FDatos).b_aceptar.PerformClick()
                                                     Assert.True(f.Visible)
                                                     CType(f, FDatos).b_cancelar.PerformClick()
                                                 End Sub
            ' Cancelling returns False and leaves the 25s of the first call in place.
            Assert.False(New FDatos().Inicia_Dlg_NumEquipos(New TableLayoutPanel(), paquetes, cupo, generacion, rest, edif1, edif2))
            Assert.Equal("AVISO: Es necesario capturar los datos", dialogos.Mensajes.Last())
            Assert.Equal({25S, 25S, 25S}, {paquetes, cupo, generacion})
        End Using
    End Sub
End Class
