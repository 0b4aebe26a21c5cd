Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class ReglasTests

    ''' <summary>
    ''' Checks that the two ways of running the assignment exclude each other: checking
    ''' chbUsarPaquetesAsignados clears chbAsignarPaquetes, and checking chbAsignarPaquetes again
    ''' clears the other one, so Asignar, which checks only one of them, never leaves both on.
    ''' </summary>
    <Fact>
    Public Sub OpcionesDePaquete_SeExcluyen()
        Using servidor As New Servidor(Basicos), dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            ' As a click does
            forma.chbAsignarPaquetes.CheckState = CheckState.Checked
            forma.chbUsarPaquetesAsignados.CheckState = CheckState.Checked
            Assert.False(forma.chbAsignarPaquetes.Checked)
            forma.chbAsignarPaquetes.CheckState = CheckState.Checked
            Assert.False(forma.chbUsarPaquetesAsignados.Checked)
        End Using
    End Sub

    ''' <summary>
    ''' Checks the key filter of the level box in the package generator: a letter is refused, a
    ''' digit is taken, a third digit after "12" is refused and backspace still passes, so a level
    ''' has at most two digits.
    ''' </summary>
    <Fact>
    Public Sub NivelDelGenerador_SoloDosDigitos()
        Using servidor As New Servidor(Basicos), forma As New FGeneraPaquetes(servidor.Cadena)
            forma.Show()
            ' Calls the protected OnKeyPress by reflection so that the box's KeyPress handlers run
            ' as they would for a real key; a key counts as accepted when no handler set Handled.
            Dim teclear = Function(tecla As Char) As Boolean
                              Dim e As New KeyPressEventArgs(tecla)
                              GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(forma.tbxNivel, {e})
                              Return Not e.Handled
                          End Function

            Assert.False(teclear("a"c))
            Assert.True(teclear("1"c))
            ' The caret goes to the end of "12", where a third digit would make the text three
            ' characters long.
            forma.tbxNivel.Text = "12"
            forma.tbxNivel.SelectionStart = 2
            Assert.False(teclear("3"c))
            Assert.True(teclear(ControlChars.Back))
        End Using
    End Sub

    ''' <summary>
    ''' Two packages share one group that has a single place, so whichever package takes it leaves
    ''' the other short; this must raise the insufficient-places warning and enrol only one student.
    ''' </summary>
    <Fact>
    Public Sub GrupoCompartido_ElLugarTomadoFaltaEnElOtroPaquete()
        ' Both students are status 12 in semester 1, which counts as level 1. The second Grupo
        ' call finds the Materias and Grupos rows already there, so its NOT EXISTS guards let it
        ' add only the PaquetesGrupos link of package 2 to group 1 of subject 104.
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 1), Paquete("001", 2, 1), Alumno("1", "001", estatus:=12, semestre:=1),
                                                       Alumno("2", "001", estatus:=12, semestre:=1), Grupo("001", 1, 104, 1, 1), Grupo("001", 2, 104, 1, 1)}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos, "020")
            ' The student list is closed at once, and with no answers queued each question gets
            ' Sí.
            dialogos.Acciones(GetType(FListadoAlumnos)) = Sub(f) CType(f, FListadoAlumnos).btnTerminar.PerformClick()

            Asignar(forma, "001", False)

            Assert.Contains(dialogos.Mensajes, Function(m) m.StartsWith("GRUPOS CON CUPOS INSUFICIENTES"))
            ' Only one row, because the single place went to one student.
            Assert.Equal(1, servidor.Consultar("SELECT COUNT(*) FROM AlumnosxPaquetes").Rows(0)(0))
        End Using
    End Sub

    ''' <summary>
    ''' Checks FDatosPaquete's checks on the key: an empty key, zero and the already loaded key 2
    ''' each give their own message and keep the dialog open, and cancelling then adds nothing to
    ''' the two loaded packages.
    ''' </summary>
    <Fact>
    Public Sub DatosDePaquete_RechazaVacioCeroYClaveRepetida()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 3), Paquete("001", 2, 3)}).ToArray()),
              dialogos As New Dialogos(), forma As New FGeneraPaquetes(servidor.Cadena)
            forma.Show()
            Elegir(forma.cbxCarreras, "001")
            forma.tbxNivel.Text = "1"
            forma.btnGenerar.PerformClick()
            Dim abiertos As New List(Of Boolean)
            ' The action runs inside the open dialog, so each Aceptar click shows a message box
            ' that the same Dialogos timer answers before Visible is read.
            dialogos.Acciones(GetType(FDatosPaquete)) =
                Sub(f)
                    Dim d = CType(f, FDatosPaquete)
                    For Each clave In {"", "0", "2"}
                        d.tbxClave.Text = clave
                        d.tbxCapacidad.Text = "4"
                        d.btnAceptar.PerformClick()
                        abiertos.Add(d.Visible)
                    Next
                    d.btnCancelar.PerformClick()
                End Sub

            forma.btnAgregarP.PerformClick()
            Assert.Equal({True, True, True}, abiertos)
            Assert.Equal({"CAPTURA REQUERIDA", "CLAVE NO VÁLIDA", "CLAVE REPETIDA"}, dialogos.Mensajes.Select(Function(m) m.Split(":"c)(0)))
            Assert.Equal(2, forma.DGVPaquetes.Rows.Count)

            ' Editing keeps its own key
            dialogos.Acciones(GetType(FDatosPaquete)) = Sub(f)
                                                            CType(f, FDatosPaquete).tbxCapacidad.Text = "5"
                                                            CType(f, FDatosPaquete).btnAceptar.PerformClick()
                                                        End Sub
            ' Editing package 1 keeps its key 1 without a repeated-key error, and its capacity
            ' goes from 3 to 5, so the total shown becomes 5 + 3 = 8.
            ClicCelda(forma, "editar", 0)
            Assert.Equal("8", forma.tbxActualAl.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A manual change made in the student list must reach both the database and the result panel.
    ''' </summary>
    <Fact>
    Public Sub CambioManualDePaquete_SeGuardaYSeMuestra()
        Using servidor As New Servidor(Basicos.Concat({Paquete("001", 1, 2), Paquete("001", 2, 2), Alumno("1", "001")}).ToArray()),
              dialogos As New Dialogos(), forma = AbrirAsignacion(servidor, dialogos)
            Dim elegido As String = ""
            ' btnCambiar opens FCambio modally, and FCambio's action runs and sets elegido before
            ' the click returns, so the list's fourth column can be compared with it straight
            ' away.
            dialogos.Acciones(GetType(FListadoAlumnos)) = Sub(f)
                                                              Dim listado = CType(f, FListadoAlumnos)
                                                              listado.lvAlumnos.Items(0).Selected = True
                                                              listado.btnCambiar.PerformClick()
                                                              Assert.Equal(elegido, listado.lvAlumnos.Items(0).SubItems(3).Text)
                                                              listado.btnTerminar.PerformClick()
                                                          End Sub
            dialogos.Acciones(GetType(FCambio)) = Sub(f)
                                                      Dim cambio = CType(f, FCambio)
                                                      cambio.cbPaquetes2.SelectedIndex = 1
                                                      elegido = cambio.cbPaquetes2.SelectedItem.ToString()
                                                      cambio.bTerminar.PerformClick()
                                                  End Sub
            ' The first question is answered Sí and the second No; any later question gets the
            ' default Sí.
            dialogos.Respuestas.Enqueue(True) : dialogos.Respuestas.Enqueue(False)

            Asignar(forma, "001", False)

            Assert.Equal(elegido, PaquetesGuardados(servidor)("1").ToString())
            Assert.Equal(elegido, Resultados(forma)("1"))
        End Using
    End Sub

    ''' <summary>
    ''' Database errors must reach the caller, as SqlException from ConsultaDatos or as False from
    ''' CopiarDTSQL.
    ''' </summary>
    <Fact>
    Public Sub ConsultasSQL_LosErroresLleganAlLlamador()
        Using servidor As New Servidor()
            ' With a pool of one connection, a failed query must still give its connection back
            ConsultasSQL.sqlConexion = servidor.Cadena & ";Max Pool Size=1;Connect Timeout=3"
            Assert.Throws(Of SqlException)(Sub() servidor.Consultar("SELECT * FROM TablaInexistente"))
            ' Covers the overload that takes parameters as well as the plain one.
            Assert.Throws(Of SqlException)(Sub() ConsultasSQL.ConsultaDatos(New DataTable(), "SELECT * FROM TablaInexistente WHERE a = @a", New SqlParameter("@a", 1)))
            ' With Max Pool Size=1 this query needs the one pooled connection; if a failed call
            ' had kept it, the open would wait and fail after the 3 s timeout.
            Assert.Equal(0, servidor.Consultar("SELECT * FROM Carreras").Rows.Count)
            Dim tabla As New DataTable()
            tabla.Columns.Add("a", GetType(Integer))
            tabla.Rows.Add(1)
            ' A bulk copy into a missing table reports its failure by returning False.
            Assert.False(ConsultasSQL.CopiarDTSQL(tabla, "TablaInexistente"))
        End Using
    End Sub

    ''' <summary>
    ''' Checks which students RegresaAlumnosxGeneracionBD returns for level 1 of generation 2025,
    ''' and which packages come back in its second table.
    ''' </summary>
    <Fact>
    Public Sub DatosAlumnosxGeneracion_NivelTiposDeIngresoYCarrera()
        ' Students 1 (status 1, semester 0) and 2 (status 12, semester 1) are level 1, and student
        ' 3 (status 12, semester 0) is not. Students 4 and 5 differ only in tipoIngreso, 2 and 3,
        ' and student 5 belongs to career 002.
        Using servidor As New Servidor(Basicos.Concat({Alumno("1", "001"), Alumno("2", "001", estatus:=12, semestre:=1), Alumno("3", "001", estatus:=12),
                                                       Alumno("4", "001", tipoIngreso:=2), Alumno("5", "002", tipoIngreso:=3),
                                                       Paquete("001", 1, 5), Paquete("002", 1, 5), Paquete("001", 2, 5, 2)}).ToArray())
            Dim alumnos = Function(carrera As String, interno As Boolean, jalvivio As Boolean)
                              Return ConsultasSQL.RegresaAlumnosxGeneracionBD("2025-2026", "AGO-DIC", carrera, 1, 2025, interno, jalvivio).
                                  Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("clave_unica"))).OrderBy(Function(c) c)
                          End Function

            ' Career "0" takes every career. With both flags off only students 1 and 2 come back;
            ' interno adds student 4 (tipoIngreso 2) and jalvivio adds student 5 (tipoIngreso 3).
            Assert.Equal({"1", "2"}, alumnos("0", False, False))
            Assert.Equal({"1", "2", "4"}, alumnos("0", True, False))
            Assert.Equal({"1", "2", "5"}, alumnos("0", False, True))
            ' With career 001, student 5 of 002 drops out even though its flag is on.
            Assert.Equal({"1", "2", "4"}, alumnos("001", True, True))
            Dim paquetes = ConsultasSQL.RegresaAlumnosxGeneracionBD("2025-2026", "AGO-DIC", "001", 1, 2025, False, False).Tables(1)
            ' Only the level 1 package of career 001 is listed; the level 2 package and the 002
            ' package are left out.
            Assert.Equal({"001 1 5"}, paquetes.Rows.Cast(Of DataRow)().Select(Function(r) $"{r("clave_carrera")} {r("clave_paquete")} {r("Total_Alumnos")}"))
        End Using
    End Sub

    ''' <summary>
    ''' RegresaGruposInscribirCursoBasicoBD returns Nothing while no Grupos rows exist. Afterwards
    ''' it returns the matching students with the given user in inscribio, filtered by career unless
    ''' "0" is passed.
    ''' </summary>
    <Fact>
    Public Sub GruposInscribir_TodasLasCarrerasUnaYSinGrupos()
        Using servidor As New Servidor(Basicos.Concat({Alumno("1", "001"), Alumno("2", "002"),
                                                       "INSERT INTO AlumnosxPaquetes VALUES ('1', 101, 1, '001', '2025-2026', 'AGO-DIC', '001', 2019, '001'),
                                                                                           ('2', 201, 1, '001', '2025-2026', 'AGO-DIC', '002', 2019, '002')"}).ToArray())
            Assert.Null(ConsultasSQL.RegresaGruposInscribirCursoBasicoBD("2025-2026", "AGO-DIC", "0", 1, "2025", "prueba", False, False))

            ' Adds the group of subject 101 only; student 2's subject 201 still has no Grupos row,
            ' yet student 2 is returned below.
            servidor.Consultar(Grupo("001", 1, 101, 1, 5))
            Dim claves = Function(carrera As String) ConsultasSQL.RegresaGruposInscribirCursoBasicoBD("2025-2026", "AGO-DIC", carrera, 1, "2025", "prueba", False, False).
                Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r("inscribio")}").OrderBy(Function(c) c)
            Assert.Equal({"1 prueba", "2 prueba"}, claves("0"))
            Assert.Equal({"2 prueba"}, claves("002"))
        End Using
    End Sub
End Class
