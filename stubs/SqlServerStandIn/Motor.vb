' Stand-in for Microsoft SQL Server: runs the T-SQL that the program sends on SQLite, with a few
' small rewrites for what SQLite lacks (TOP, LEFT, IDENTITY, stored procedures, the bulk copy queries).

''' <summary>Columna de un resultado o de un parámetro, con su tipo TDS.</summary>
Public Class Columna
    Public Nombre As String
    Public Tipo As Byte
    Public Longitud As Integer
    Public Identidad As Boolean
End Class

''' <summary>Resultado de una sentencia: Columnas es Nothing cuando no regresa filas.</summary>
Public Class Resultado
    Public Columnas As List(Of Columna)
    Public Filas As New List(Of Object())
    Public Afectadas As Integer
End Class

Public Class Motor
    Public Const INTN As Byte = &H26, BITN As Byte = &H68, FLTN As Byte = &H6D, VARCHAR As Byte = &HA7, NVARCHAR As Byte = &HE7

    Private ReadOnly cnx As SqliteConnection
    ' Hay una transacción abierta por una sesión; la carga masiva entra en ella
    Private enTransaccion As Boolean

    Public Sub New(archivo As String)
        cnx = New SqliteConnection("Data Source=" & archivo)
        cnx.Open()
        cnx.CreateFunction("left", Function(texto As String, n As Integer) If(texto Is Nothing, Nothing, texto.Substring(0, Math.Min(n, texto.Length))))
        EjecutarLote("CREATE TABLE IF NOT EXISTS __procedimientos (nombre TEXT PRIMARY KEY COLLATE NOCASE, texto TEXT)", Nothing)
    End Sub

    ''' <summary>Ejecuta un lote de T-SQL; regresa un Resultado por sentencia.</summary>
    Public Function EjecutarLote(sql As String, parametros As Dictionary(Of String, Object)) As List(Of Resultado)
        SyncLock cnx
            Dim resultados As New List(Of Resultado)

            sql = Regex.Replace(sql, "^(\s*--[^\n]*\n)+", "")
            If Regex.IsMatch(sql, "^\s*CREATE\s+PROC", RegexOptions.IgnoreCase) Then
                Dim nombre As String = ProcedimientoTexto(sql).Groups(1).Value
                resultados.Add(EjecutarSentencia("INSERT OR REPLACE INTO __procedimientos VALUES (@nombre, @texto)",
                                                 New Dictionary(Of String, Object) From {{"@nombre", nombre}, {"@texto", sql}}))
                Return resultados
            End If

            For Each sentencia In Dividir(ReescribirLote(sql))
                resultados.Add(EjecutarSentencia(ReescribirTop(sentencia), parametros))
            Next
            Return resultados
        End SyncLock
    End Function

    ''' <summary>Ejecuta un procedimiento guardado, con los valores por omisión de los parámetros que no llegan.</summary>
    Public Function EjecutarProcedimiento(nombre As String, parametros As Dictionary(Of String, Object)) As List(Of Resultado)
        Dim texto As Object = EjecutarLote("SELECT texto FROM __procedimientos WHERE nombre = @nombre",
                                           New Dictionary(Of String, Object) From {{"@nombre", nombre}})(0).Filas.FirstOrDefault()
        If texto Is Nothing Then
            Throw New InvalidOperationException($"Could not find stored procedure '{nombre}'.")
        End If

        Dim partes As Match = ProcedimientoTexto(CStr(texto(0)))
        Dim valores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        For Each declaracion In Dividir(partes.Groups(2).Value, ","c)
            Dim d As Match = Regex.Match(declaracion, "^\s*(@\w+)\s+(\w+)(?:\s*\([^)]*\))?(?:\s*=\s*(.+?))?\s*$", RegexOptions.Singleline)
            Dim nombreParametro As String = d.Groups(1).Value
            ' A parameter that is neither sent nor given a default gets NULL from Literal here,
            ' whereas SQL Server rejects the call with an error saying the parameter was expected.
            Dim valor As Object = If(parametros.ContainsKey(nombreParametro), parametros(nombreParametro), Literal(d.Groups(3).Value))

            ' Como en SQL Server, el valor toma el tipo declarado del parámetro
            If TypeOf valor Is String AndAlso Regex.IsMatch(d.Groups(2).Value, "INT|BIT", RegexOptions.IgnoreCase) Then
                valor = CLng(valor)
            End If
            valores(nombreParametro) = valor
        Next

        Dim cuerpo As String = Regex.Replace(partes.Groups(3).Value, "^\s*BEGIN\b(.*)\bEND\s*;?\s*$", "$1", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Return EjecutarLote(cuerpo, valores)
    End Function

    ''' <summary>Inserta las filas de una carga masiva (insert bulk) en la tabla.</summary>
    Public Function InsertarFilas(tabla As String, columnas As List(Of Columna), filas As List(Of Object())) As Integer
        SyncLock cnx
            Using transaccion = If(enTransaccion, Nothing, cnx.BeginTransaction()), cmd = cnx.CreateCommand()
                cmd.CommandText = $"INSERT INTO [{tabla}] ({String.Join(", ", columnas.Select(Function(c) $"[{c.Nombre}]"))}) VALUES ({String.Join(", ", columnas.Select(Function(c, i) $"@p{i}"))})"
                For Each fila In filas
                    cmd.Parameters.Clear()
                    For i = 0 To fila.Length - 1
                        cmd.Parameters.AddWithValue($"@p{i}", fila(i))
                    Next
                    cmd.ExecuteNonQuery()
                Next
                transaccion?.Commit()
            End Using
            Return filas.Count
        End SyncLock
    End Function

    ''' <summary>BEGIN, COMMIT o ROLLBACK de la transacción que abre una sesión.</summary>
    Public Sub Transaccion(orden As String)
        SyncLock cnx
            EjecutarLote(orden, Nothing)
            ' The one SQLite connection and this flag are shared by every session, so a BEGIN from
            ' one client also takes in the statements of all the others, while SQL Server keeps
            ' each connection's transaction separate.
            enTransaccion = orden = "BEGIN"
        End SyncLock
    End Sub

    Private Shared Function ProcedimientoTexto(sql As String) As Match
        Return Regex.Match(sql, "^\s*CREATE\s+PROC(?:EDURE)?\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?(.*?)\bAS\b(.*)$", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
    End Function

    Private Shared Function Literal(texto As String) As Object
        If texto = "" OrElse texto.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        If texto.StartsWith("'") Then Return texto.Trim("'"c)
        ' An N'...' default or one such as GETDATE() fails in CLng here, while SQL Server accepts
        ' both as parameter defaults.
        Return CLng(texto)
    End Function

    ' Reescrituras de T-SQL que valen para todo el lote
    Private Shared Function ReescribirLote(sql As String) As String
        sql = Regex.Replace(sql, "SET\s+FMTONLY\s+ON\s+(.+?)\s+SET\s+FMTONLY\s+OFF", "$1 LIMIT 0;", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        ' @@trancount always reads 0 here, even inside an open transaction, whereas SQL Server
        ' returns the current nesting count.
        sql = Regex.Replace(sql, "@@trancount", "0", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "exec\s+\S*sp_tablecollations_100\s+N'[^']*?\[?(\w+)\]?'",
                            "SELECT cid + 1 AS colid, name, NULL AS tds_collation_100, NULL AS collation_name FROM pragma_table_info('$1')", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "\bINT(EGER)?\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
    End Function

    ' SELECT [DISTINCT] TOP n ... pasa a ... LIMIT n
    Private Shared Function ReescribirTop(sentencia As String) As String
        Dim m As Match = Regex.Match(sentencia, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase)
        If Not m.Success Then Return sentencia
        Return m.Groups(1).Value & sentencia.Substring(m.Length) & " LIMIT " & m.Groups(2).Value
    End Function

    ''' <summary>Divide el texto por el separador fuera de comillas, corchetes, paréntesis y comentarios.</summary>
    Private Shared Function Dividir(sql As String, Optional separador As Char = ";"c) As List(Of String)
        Dim partes As New List(Of String)
        Dim actual As New System.Text.StringBuilder()
        Dim cierre As Char = Nothing
        Dim nivel As Integer = 0
        Dim i As Integer = 0

        While i < sql.Length
            Dim c As Char = sql(i)
            If cierre <> Nothing Then
                If c = cierre Then cierre = Nothing
            ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf
                    i += 1
                End While
                Continue While
            ElseIf c = "'"c OrElse c = """"c Then
                cierre = c
            ElseIf c = "["c Then
                cierre = "]"c
            ElseIf c = "("c Then
                nivel += 1
            ElseIf c = ")"c Then
                nivel -= 1
            ElseIf c = separador AndAlso nivel = 0 Then
                partes.Add(actual.ToString())
                actual.Clear()
                i += 1
                Continue While
            End If
            actual.Append(c)
            i += 1
        End While
        partes.Add(actual.ToString())
        Return partes.Where(Function(p) p.Trim() <> "").ToList()
    End Function

    Private Function EjecutarSentencia(sql As String, parametros As Dictionary(Of String, Object)) As Resultado
        Dim resultado As New Resultado()

        Using cmd = cnx.CreateCommand()
            cmd.CommandText = sql
            If parametros IsNot Nothing Then
                For Each p In parametros
                    cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
                Next
            End If

            Using lector = cmd.ExecuteReader()
                If lector.FieldCount = 0 Then
                    resultado.Afectadas = lector.RecordsAffected
                    Return resultado
                End If

                While lector.Read()
                    Dim fila(lector.FieldCount - 1) As Object
                    lector.GetValues(fila)
                    resultado.Filas.Add(fila)
                End While

                Dim esquema As DataTable = lector.GetSchemaTable()
                resultado.Columnas = New List(Of Columna)
                For i = 0 To lector.FieldCount - 1
                    Dim indice As Integer = i
                    Dim info As DataRow = esquema.Rows(i)
                    Dim declarado As String = If(info("BaseColumnName") Is DBNull.Value, "", CStr(info("DataTypeName")))
                    Dim columna As Columna = TipoColumna(declarado, resultado.Filas.Select(Function(f) f(indice)).Where(Function(v) v IsNot DBNull.Value).ToList())
                    columna.Nombre = lector.GetName(i)
                    columna.Identidad = info("IsAutoIncrement").Equals(True)
                    resultado.Columnas.Add(columna)
                Next
            End Using
        End Using

        Return resultado
    End Function

    ''' <summary>El tipo TDS sale del tipo declarado de la columna o, sin él, de sus valores.</summary>
    Private Shared Function TipoColumna(declarado As String, valores As List(Of Object)) As Columna
        Dim t As String = declarado.ToUpperInvariant()

        If t.Contains("CHAR") OrElse t.Contains("TEXT") Then
            ' Every character column is reported with length 8000 whatever length it was declared
            ' with, where SQL Server reports the declared length.
            Return New Columna With {.Tipo = If(t.StartsWith("N"), NVARCHAR, VARCHAR), .Longitud = 8000}
        ElseIf t.Contains("INT") Then
            Return New Columna With {.Tipo = INTN, .Longitud = If(t.Contains("BIG"), 8, If(t.Contains("SMALL"), 2, If(t.Contains("TINY"), 1, 4)))}
        ElseIf t.Contains("BIT") Then
            Return New Columna With {.Tipo = BITN, .Longitud = 1}
        ElseIf Regex.IsMatch(t, "FLOA|REAL|DOUB|DEC|NUM") Then
            ' DECIMAL and NUMERIC columns go out as float here, while SQL Server sends them as
            ' decimal with their precision and scale.
            Return New Columna With {.Tipo = FLTN, .Longitud = 8}
        ElseIf valores.Count > 0 AndAlso valores.All(Function(v) TypeOf v Is Long) Then
            Return New Columna With {.Tipo = INTN, .Longitud = If(valores.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), 4, 8)}
        ElseIf valores.Count > 0 AndAlso valores.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
            Return New Columna With {.Tipo = FLTN, .Longitud = 8}
        End If
        Return New Columna With {.Tipo = NVARCHAR, .Longitud = 8000}
    End Function
End Class
