' Runs SQL text and stored procedures for an enrollment process against the connection string in
' sqlConexion, which must be set before any call. Read queries fill DataTables or DataSets, and
' most of them catch errors and return Nothing. A few methods let exceptions reach the caller.
' Parameter values go through CrearParametro, and ConsultaDatos runs every text query, including
' DELETE, INSERT and UPDATE, by filling a table that is then thrown away. CopiarDTSQL bulk-loads a
' table inside a transaction and can first run a caller step, such as a lambda calling
' EliminarPaquetesCarreras, in that same transaction.
Imports System.Data.SqlClient

Module ConsultasSQL
    ''' <summary>
    ''' Every method here opens its connection from this value, which starts empty, so Open fails
    ''' until startup code assigns a real connection string.
    ''' </summary>
    Friend Property sqlConexion As String = ""
    ''' <summary>
    ''' Overload for SQL with no parameters: passing an empty array lets the ParamArray overload do
    ''' all the work.
    ''' </summary>
    Friend Sub ConsultaDatos(ByRef consulta As DataTable, txt_consulta As String)
        ConsultaDatos(consulta, txt_consulta, New SqlParameter() {})
    End Sub

    ''' <summary>
    ''' Appends whatever result set the SQL returns to consulta, so a table that already holds rows
    ''' keeps them and gains more. For DELETE, INSERT or UPDATE no rows come back and the table
    ''' stays empty. Exceptions from Open or Fill are not caught here and reach the caller.
    ''' </summary>
    Friend Sub ConsultaDatos(ByRef consulta As DataTable, txt_consulta As String, ParamArray parametros As SqlParameter())

        Using cnx As SqlConnection = New SqlConnection(sqlConexion)
            Dim cmd As SqlCommand = New SqlCommand(txt_consulta, cnx)
            ' A SqlParameter can belong to only one command's collection, so callers build fresh
            ' ones for each call, as the CrearParametro calls below do.
            cmd.Parameters.AddRange(parametros)
            ' Because the connection is opened first, Fill finds it open and leaves it open,
            ' rather than opening and closing it itself.
            cnx.Open()
            Dim MyAD As SqlDataAdapter = New SqlDataAdapter(cmd)
            MyAD.Fill(consulta)
            cnx.Close()
            MyAD.Dispose()
        End Using

    End Sub

    ''' <summary>
    ''' Turns Nothing into an empty string, so a missing value is sent as '' rather than left unset.
    ''' DBNull.Value is not Nothing and passes through unchanged. Non-string values keep the SQL
    ''' type SqlParameter infers from them; for example, a Short becomes SmallInt.
    ''' </summary>
    Private Function CrearParametro(nombre As String, valor As Object) As SqlParameter
        Dim parametro As SqlParameter = New SqlParameter(nombre, If(valor, ""))
        If TypeOf parametro.Value Is String Then
            ' Without this, a .NET String would be inferred as NVarChar.
            parametro.SqlDbType = SqlDbType.VarChar
        End If
        Return parametro
    End Function

    ''' <summary>
    ''' Returns False for Nothing, for an empty table, or when the copy throws, and True only after
    ''' WriteToServer finishes. With no ColumnMappings, columns are matched by ordinal, so DT's
    ''' column order must match the destination table. antesDeCopiar runs in the copy's
    ''' transaction, so what it changes is rolled back when the copy fails.
    ''' </summary>
    Friend Function CopiarDTSQL(DT As System.Data.DataTable, nombreTablaDestino As String, Optional antesDeCopiar As Action(Of SqlTransaction) = Nothing) As Boolean
        If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
            Try
                Using cnx As SqlConnection = New SqlConnection(sqlConexion)
                    cnx.Open()
                    ' CheckConstraints makes the server check table constraints on the loaded
                    ' rows; a violating row makes WriteToServer throw, and the catch returns
                    ' False.
                    Dim copyOptions As SqlBulkCopyOptions = SqlBulkCopyOptions.CheckConstraints

                    ' Commit is the last step, so any throw before it leaves this block with the
                    ' transaction uncommitted, and disposal rolls it back.
                    Using transaccion As SqlTransaction = cnx.BeginTransaction(), sqlB As SqlBulkCopy = New SqlBulkCopy(cnx, copyOptions, transaccion)
                        antesDeCopiar?.Invoke(transaccion)
                        sqlB.DestinationTableName = nombreTablaDestino
                        ' BulkCopyTimeout is in seconds, so 10000 allows about 2.8 hours (10000 /
                        ' 3600) before the copy times out.
                        sqlB.BulkCopyTimeout = 10000
                        sqlB.WriteToServer(DT)
                        sqlB.Close()
                        transaccion.Commit()
                    End Using

                    cnx.Close()

                End Using
            Catch ex As Exception
                ' Every failure ends here, including one raised by the caller's step, and the
                ' exception is discarded, so the caller gets no cause.
                Return False
            End Try

            DT = Nothing
        Else
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' The stored procedure takes named parameters, so their order does not matter. The DataSet is
    ''' returned only when its first table has at least one row; an empty result and an error both
    ''' give Nothing, so callers cannot tell them apart.
    ''' </summary>
    Friend Function RegresaAlumnosxGeneracionBD(ciclo As String, periodo As String, carrera As String, nivel As Short, generacion As Short, cambioInterno As Boolean, cambioJALVIVIO As Boolean) As DataSet
        Dim dataSet As DataSet = New DataSet()

        Try
            Using cnx As SqlConnection = New SqlConnection(sqlConexion)
                cnx.Open()
                Using MyAD As SqlDataAdapter = New SqlDataAdapter("Regresa_DatosAlumnosxGeneracion2", cnx)
                    MyAD.SelectCommand.CommandType = System.Data.CommandType.StoredProcedure
                    MyAD.SelectCommand.Parameters.AddWithValue("@generacion", generacion)
                    MyAD.SelectCommand.Parameters.AddWithValue("@nivel", nivel)
                    MyAD.SelectCommand.Parameters.AddWithValue("@ciclo", ciclo)
                    MyAD.SelectCommand.Parameters.AddWithValue("@periodo", periodo)
                    MyAD.SelectCommand.Parameters.AddWithValue("@cambioInterno", cambioInterno)
                    MyAD.SelectCommand.Parameters.AddWithValue("@cambioJALVIVIO", cambioJALVIVIO)

                    ' "0" stands for all careers: @carrera is left out entirely, so the procedure
                    ' receives no value for it.
                    If carrera <> "0" Then
                        MyAD.SelectCommand.Parameters.AddWithValue("@carrera", carrera)
                    End If

                    MyAD.Fill(dataSet)
                End Using
                cnx.Close()
            End Using

            ' Checking Tables.Count first guards against a procedure that returns no result set
            ' before Tables(0) is read.
            If dataSet.Tables.Count > 0 AndAlso dataSet.Tables(0).Rows.Count > 0 Then
                Return dataSet
            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Unlike the method above, this returns the DataSet even when it is empty; only an exception
    ''' gives Nothing. The Return inside the Using blocks still disposes the adapter and the
    ''' connection on the way out.
    ''' </summary>
    Friend Function RetornaInformacionPaqueteCarreraBD(carrera As String, nivel As Short)
        Dim dataSet As New DataSet()
        Try
            Using cnx As SqlConnection = New SqlConnection(sqlConexion)
                cnx.Open()
                Using MyAD As SqlDataAdapter = New SqlDataAdapter("RetornaInformacionPaqueteCarrera", cnx)
                    With MyAD.SelectCommand
                        .CommandType = System.Data.CommandType.StoredProcedure

                        .Parameters.AddWithValue("@carrera", carrera)
                        .Parameters.AddWithValue("@nivel", nivel)
                    End With

                    MyAD.Fill(dataSet)
                    Return dataSet
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Uses the same "0" rule for carrera as above. generacion is passed here as a string, while
    ''' nivel is an Int16, which AddWithValue sends as SmallInt.
    ''' </summary>
    Friend Function RegresaGruposInscribirCursoBasicoBD(ciclo As String, periodo As String, carrera As String, nivel As Int16, generacion As String, inscribio As String, cambioInterno As Boolean, cambioJALVIVIO As Boolean) As DataTable
        'Crea un listado con dataset que servirar para llenar el gridview1 del form 2 y mandarle el ID, clave y nombre
        'a crear grupo, así lo guarda en el objeto del usuario

        Dim Datos As New DataTable()


        Try
            'Abre comunicación con la base de datos
            Using cnx As SqlClient.SqlConnection = New SqlClient.SqlConnection(sqlConexion)
                cnx.Open()
                Using MyAD As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("Regresa_Grupos_Inscribir_Curso_Basico3", cnx)
                    With MyAD.SelectCommand
                        .CommandType = System.Data.CommandType.StoredProcedure
                        'Asigna como parametro de busqueda la clave de la generacion
                        If carrera <> "0" Then
                            .Parameters.AddWithValue("@carrera", carrera)
                        End If
                        .Parameters.AddWithValue("@generacion", generacion)
                        .Parameters.AddWithValue("@nivel", nivel)
                        .Parameters.AddWithValue("@ciclo", ciclo)
                        .Parameters.AddWithValue("@periodo", periodo)
                        .Parameters.AddWithValue("@inscribio", inscribio)
                        .Parameters.AddWithValue("@cambioInterno", cambioInterno)
                        .Parameters.AddWithValue("@cambioJALVIVIO", cambioJALVIVIO)

                    End With

                    'Rellena la tabla con los resultados de la consulta
                    MyAD.Fill(Datos)

                    'Valida si no existen grupos configurados en el proceso de inscripciones
                    If Datos.Rows.Count > 0 AndAlso Datos.Rows(0).Item(0) <> -1 Then

                        ' Reached only when the first cell of the first row is not -1. A first
                        ' cell of -1, no rows, or an error all give Nothing. Item(0) is an Object,
                        ' so the comparison with -1 is resolved at run time.
                        Return Datos

                    End If
                End Using

                cnx.Close()

            End Using
        Catch ex As Exception
            'Regresa un valor nulo porque hubo error
            Return Nothing

        End Try


        ' Also reached when the table is empty or flagged with -1; by this point the Using blocks
        ' have already disposed the adapter and the connection.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one row with the column total. generacion, nivel and both flags are written into the
    ''' SQL text; only ciclo, periodo and carrera are parameters. The flags become 0 or 1: with
    ''' cambioInterno True and cambioJALVIVIO False the text reads "(1 = 1 AND AC.tipo_ingreso = 2)"
    ''' and "(0 = 1 AND AC.tipo_ingreso = 3)", so only type 2 is added to types 1 and 8. Errors
    ''' reach the caller.
    ''' </summary>
    Friend Function ExistenAlumnosInscritosTE(ciclo As String, periodo As String, nivel As Short, generacion As Short, carrera As String, cambioInterno As Boolean, cambioJALVIVIO As Boolean) As DataTable
        Dim dataTable As DataTable = New DataTable()
        ' generacion and nivel are written as quoted literals: generacion 2021 and nivel 3 give
        ' ADF.generacion = '2021' and ADF.semestre_actual = '3'.
        Dim query As String = String.Format("SELECT 
                                   	    COUNT(*) AS total
                                   FROM  
                                   	    AlumnosInscripciones AI
                                   	    INNER JOIN AlumnosDatosFacultad ADF ON AI.clave_unica = ADF.clave_unica			
                                   								 	       AND AI.cve_carrera = ADF.clave_carrera
                                   									       AND AI.cve_plan_estudios = ADF.clave_plan_estudios
                                   									       AND AI.generacion = ADF.generacion
                                        INNER JOIN AlumnosCarreras AC ON AI.clave_unica = AC.clave_unica			
                                   								 	     AND AI.cve_carrera = AC.clave_carrera
                                   									     AND AI.cve_plan_estudios = AC.clave_plan_estudios
                                   									     AND AI.generacion = AC.generacion
                                   WHERE 
                                        AI.clave_ciclo_escolar = @ciclo
                                        AND AI.periodo = @periodo
                                        AND ADF.generacion = '{0}'
                                        AND ADF.semestre_actual = '{1}'
                                        AND 
				                        (
				                        	 AC.tipo_ingreso IN (1, 8)
				                        	 OR ({2} = 1 AND AC.tipo_ingreso = 2)
				                        	 OR ({3} = 1 AND AC.tipo_ingreso = 3)
				                        )
                                        AND AC.clave_grado IN ('L','T')", generacion, nivel, Convert.ToInt32(cambioInterno), Convert.ToInt32(cambioJALVIVIO))

        ' With carrera "0" no career filter is added, and the @carrera parameter sent below goes
        ' unused by the text.
        If carrera <> "0" Then
            query += " AND ADF.clave_carrera = @carrera"
        End If


        ConsultaDatos(dataTable, query, CrearParametro("@ciclo", ciclo), CrearParametro("@periodo", periodo), CrearParametro("@carrera", carrera))

        Return dataTable
    End Function

    Friend Sub EliminarPaquetesCarreras(carrera As String, nivel As Short, transaccion As SqlTransaction)
        ' Removes every package row for the program at that level, in the caller's transaction.
        Dim query As String = String.Format("DELETE FROM AlumnosPaqueteCarrera WHERE clave_carrera = @carrera AND nivel = '{0}'", nivel)
        ' The command runs on the transaction's own connection, which must already be open.
        ' Nothing is committed here, so the delete takes effect only when the owner of the
        ' transaction commits. A lambda such as Sub(t) EliminarPaquetesCarreras(carrera, nivel, t)
        ' fits CopiarDTSQL's antesDeCopiar.
        Using cmd As SqlCommand = New SqlCommand(query, transaccion.Connection, transaccion)
            cmd.Parameters.Add(CrearParametro("@carrera", carrera))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' ConsultaDatos runs the DELETE and fills a table that is then discarded. Errors reach the
    ''' caller, and there is no transaction, so each call stands alone.
    ''' </summary>
    Friend Sub EliminaAlumnosxPaquetesTE(ciclo As String, periodo As String)
        Dim dataTable As DataTable = New DataTable()
        Dim query As String = "DELETE FROM alumnosxpaquetes WHERE clave_ciclo_escolar = @ciclo AND periodo = @periodo"
        ConsultaDatos(dataTable, query, CrearParametro("@ciclo", ciclo), CrearParametro("@periodo", periodo))
    End Sub

    ''' <summary>
    ''' Writes one row per student and subject. On a database error, a message naming the student is
    ''' added to listaErrores, which must not be Nothing, and False is returned.
    ''' </summary>
    Friend Function InsertaAlumnosxPaquetesTE(alumno As Alumno, materia As Materia, ciclo As String, periodo As String, ByRef listaErrores As List(Of String)) As Boolean
        Dim dataTable As DataTable = New DataTable()
        ' Only the subject's first group is used, converted to an integer and padded to three
        ' digits: "7" gives "007", "12" gives "012", and 1234 keeps all four digits. This runs
        ' before the Try, so an empty group list or a non-numeric key throws to the caller instead
        ' of being recorded in listaErrores.
        Dim pGrupo As String = CInt(materia.LGrupos(0).Clave).ToString("000")
        Dim query As String = "INSERT INTO AlumnosxPaquetes 
                                  (clave_unica, clave_materia, no_paquete, clave_grupo, clave_ciclo_escolar, periodo, clave_carrera, clave_plan_estudios,clave_carrera_materia ) 
                                  VALUES (@claveUnica, @claveMateria ,@paquete, @grupo , @ciclo , @periodo , @carrera , @plan,@carreraMateria)"

        Try
            ConsultaDatos(dataTable, query, CrearParametro("@claveUnica", alumno.Clave), CrearParametro("@claveMateria", materia.Clave), CrearParametro("@paquete", alumno.Paquete), CrearParametro("@grupo", pGrupo), CrearParametro("@ciclo", ciclo), CrearParametro("@periodo", periodo), CrearParametro("@carrera", alumno.Carrera.Clave), CrearParametro("@plan", alumno.Plan), CrearParametro("@carreraMateria", materia.CarreraMateria))
            Return True
        Catch ex As Exception
            listaErrores.Add($"[Clave: {alumno.Clave}, Nombre: {alumno.Nombre}, Carrera: {alumno.Carrera.Nombre}, Plan: {alumno.Plan}] El alumno no pudo inscribir sus materias debido a un error en base de datos.")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' DISTINCT applies to the pair, so a student with two different package numbers across careers
    ''' appears twice.
    ''' </summary>
    Friend Function ConsultaNoPaquetesTE(generacion As String) As DataTable
        Dim dataTable As DataTable = New DataTable()
        Dim query As String = "SELECT DISTINCT no_paquete,clave_unica FROM AlumnosCarreras WHERE generacion = @generacion"
        Try
            ConsultaDatos(dataTable, query, CrearParametro("@generacion", generacion))
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Sub InsertaPaqueteTE(claveUnica As String, numPaquete As Short)
        ' numPaquete is written straight into the text. The WHERE matches only on clave_unica, so
        ' every AlumnosCarreras row of that student gets the same package number, whatever its
        ' career or generation. Errors are not caught.
        Dim dataTable As DataTable = New DataTable(), query As String = String.Format("UPDATE AlumnosCarreras SET no_paquete = {0} WHERE clave_unica = @claveUnica", numPaquete)
        ConsultaDatos(dataTable, query, CrearParametro("@claveUnica", claveUnica))
    End Sub

    ''' <summary>
    ''' A career with more than one current plan would repeat through the join; DISTINCT keeps one
    ''' row per key and name.
    ''' </summary>
    Friend Function ObtenerCarrerasVigentes() As DataTable
        Dim dataTable As DataTable = New DataTable(), query As String = "SELECT DISTINCT 
                                  C.clave_carrera, 
                                  C.nombre 
                                  FROM Carreras C
                                  INNER JOIN PlanesEstudios PE ON PE.clave_carrera = C.clave_carrera
                                  WHERE 
                                  PE.plan_vigente = '1'
                                  AND C.clave_grado IN ('L','T')"

        Try
            ConsultaDatos(dataTable, query)
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' TOP 3 with ORDER BY id DESC gives the three highest cycle keys by the column's sort order;
    ''' id and ciclo carry the same value.
    ''' </summary>
    Friend Function ObtenerCiclos() As DataTable
        Dim dataTable As DataTable = New DataTable(), query As String = "SELECT DISTINCT TOP 3 
                                        clave_ciclo_escolar AS id,
                                        clave_ciclo_escolar AS ciclo  
                                  FROM 
                                        CiclosEscolares
                                  ORDER BY id DESC"
        Try
            ConsultaDatos(dataTable, query)
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Only periods whose DetallesPeriodos row is active come back, ordered by that table's orden
    ''' column rather than by the period key.
    ''' </summary>
    Friend Function ObtenerPeriodos(ciclo As String) As DataTable
        Dim dataTable As DataTable = New DataTable(), query As String = "SELECT 
                                        CE.periodo AS id, 
                                        CE.periodo AS periodo
                                   FROM 
                                   	    CiclosEscolares CE
                                   	    INNER JOIN DetallesPeriodos DP ON DP.periodo = CE.periodo
                                   WHERE
                                   	    DP.activo = 1
                                   	    AND CE.clave_ciclo_escolar = @ciclo
                                   ORDER BY DP.orden"

        Try
            ConsultaDatos(dataTable, query, CrearParametro("@ciclo", ciclo))
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The level is computed per student. Statuses 1, 11, 16, 7 and 18 add one, so semestre_actual
    ''' 3 gives level 4, while status 12 keeps 3. Rows where semestre_actual + 1 is zero or less,
    ''' such as -1, are dropped whatever the status. DISTINCT leaves one row per level, with nivel
    ''' as its text form.
    ''' </summary>
    Friend Function ObtenerNiveles(generacion As Short) As DataTable
        Dim dataTable As DataTable = New DataTable(), query As String = String.Format("SELECT 
                                   	semestre AS id
                                   	,CAST(semestre AS VARCHAR) AS nivel
                                   FROM 
                                   (
                                   	SELECT DISTINCT 
                                   	    CASE WHEN AC.clave_estatus IN (1,11,16,7,18) THEN semestre_actual + 1
                                   		ELSE semestre_actual
                                   		END AS semestre
                                   	FROM 
                                   	    AlumnosCarreras AC
                                   	    INNER JOIN AlumnosDatosFacultad ADF ON ADF.clave_unica = AC.clave_unica
                                   	    			                            AND ADF.clave_carrera = AC.clave_carrera
                                   	    			                            AND ADF.clave_plan_estudios = AC.clave_plan_estudios
                                   	    			                            AND ADF.generacion = AC.generacion
                                   	
                                   	 WHERE 
                                   	     AC.generacion = '{0}'
                                   	     AND AC.clave_estatus IN  (1,11,16,7,18,12)
                                   	     AND semestre_actual + 1 > 0
                                   	     AND AC.clave_grado IN ('L','T')
                                   ) AS SUB", generacion)

        Try
            ConsultaDatos(dataTable, query)
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes the first four characters of each cycle key, so keys sharing them collapse into one
    ''' row; the eight highest come back in descending order.
    ''' </summary>
    Friend Function ObtenerGeneraciones() As DataTable
        Dim dataTable As DataTable = New DataTable(), query As String = "SELECT DISTINCT TOP 8
                                        generacion,
                                        generacion as nombre
                                    FROM (
                                        SELECT LEFT(clave_ciclo_escolar, 4) AS generacion
                                        FROM CiclosEscolares
                                    ) AS sub
                                    ORDER BY generacion DESC;"

        Try
            ConsultaDatos(dataTable, query)
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' An empty table means the period is not active or is not first in order; Nothing means the
    ''' query failed.
    ''' </summary>
    Friend Function PeriodosInicioSemestre(periodo As String)
        Dim dataTable As DataTable = New DataTable(), query As String = "SELECT periodo 
                                  FROM DetallesPeriodos
                                  WHERE 
                                  	orden = 1
                                  	AND activo = '1'
                                    AND periodo = @periodo"

        Try
            ConsultaDatos(dataTable, query, CrearParametro("@periodo", periodo))
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The career key '001' is fixed in the text. Each laboratory row repeats once per current plan
    ''' of that career, because the join matches only on career and plan_vigente.
    ''' </summary>
    Friend Function GetDetallesLaboratorio() As DataTable
        Dim dataTable As DataTable = New DataTable()
        Dim query = "SELECT clave_materia,clave_laboratorio
	                    FROM MateriasDetalleLaboratorio MDL
	                    INNER JOIN PlanesEstudios PE ON PE.clave_carrera = MDL.clave_carrera
	                    							AND PE.plan_vigente = 1
	                    WHERE MDL.clave_carrera = '001' "

        Try
            ConsultaDatos(dataTable, query)
            Return dataTable
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Module
