' Stand-in for Microsoft SQL Server: one client connection spoken in TDS 7.4 without encryption,
' as System.Data.SqlClient speaks it. The SQL goes to Motor.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Public Class Sesion
    Private Const DONE As Byte = &HFD, DONEPROC As Byte = &HFE, DONEINPROC As Byte = &HFF
    Private Const MAS As Short = &H1, ERR As Short = &H2, CUENTA As Short = &H10, ATENCION As Short = &H20
    ' SQL_Latin1_General_CP1_CI_AS: página de códigos 1252
    Private Shared ReadOnly Intercalacion As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    Private ReadOnly cliente As TcpClient
    Private ReadOnly flujo As NetworkStream
    Private ReadOnly motor As Motor
    ' Tabla del último "insert bulk", que recibe la siguiente carga masiva
    Private tablaMasiva As String
    ' Transacción (SqlTransaction) que la sesión no ha confirmado ni revertido
    Private transaccionAbierta As Boolean

    Public Sub New(cliente As TcpClient, motor As Motor)
        Me.cliente = cliente
        Me.motor = motor
        flujo = cliente.GetStream()
    End Sub

    Public Sub Atender()
        Try
            Do
                Dim tipo As Byte
                Dim datos As Byte() = LeerMensaje(tipo)
                If datos Is Nothing Then Exit Do

                Dim salida As New BinaryWriter(New MemoryStream())
                Select Case tipo
                    Case &H12 : Prelogin(salida)
                    Case &H10 : Login(salida)
                    Case &H1 : Lote(datos, salida)
                    Case &H3 : Rpc(datos, salida)
                    Case &H7 : CargaMasiva(datos, salida)
                    Case &HE : Transaccion(datos, salida)
                    Case &H6 : Fin(salida, DONE, ATENCION, 0)
                    Case Else : Fin(salida, DONE, 0, 0)
                End Select
                Enviar(CType(salida.BaseStream, MemoryStream).ToArray())
            Loop
        Catch ex As IOException
        Finally
            ' Como en SQL Server, una conexión perdida revierte su transacción
            If transaccionAbierta Then motor.Transaccion("ROLLBACK")
            cliente.Close()
        End Try
    End Sub

#Region "Paquetes"

    Private Function LeerMensaje(ByRef tipo As Byte) As Byte()
        Dim mensaje As New MemoryStream()
        Dim encabezado(7) As Byte
        Do
            If Not LeerExacto(encabezado) Then Return Nothing
            tipo = encabezado(0)
            Dim datos((encabezado(2) * 256 + encabezado(3)) - 9) As Byte
            If Not LeerExacto(datos) Then Return Nothing
            mensaje.Write(datos, 0, datos.Length)
            ' El bit 1 marca el último paquete; el 8 (reiniciar la conexión del pool) no cambia nada aquí
            If (encabezado(1) And 1) = 1 Then Return mensaje.ToArray()
        Loop
    End Function

    Private Function LeerExacto(buffer As Byte()) As Boolean
        Dim leidos As Integer = 0
        While leidos < buffer.Length
            Dim n As Integer = flujo.Read(buffer, leidos, buffer.Length - leidos)
            If n = 0 Then Return False
            leidos += n
        End While
        Return True
    End Function

    ' Respuesta tabular (tipo 4) en paquetes de hasta 4096 bytes
    Private Sub Enviar(datos As Byte())
        Dim inicio As Integer = 0
        Dim numero As Byte = 1
        Do
            ' Replies are cut into packets of at most 4096 bytes, 4088 of data plus the 8-byte
            ' header, whatever size the client asked for; SQL Server uses the packet size agreed
            ' at login and reports it in the login reply.
            Dim n As Integer = Math.Min(4088, datos.Length - inicio)
            Dim ultimo As Boolean = inicio + n = datos.Length
            Dim paquete As Byte() = {&H4, CByte(If(ultimo, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, numero, 0}
            flujo.Write(paquete, 0, 8)
            flujo.Write(datos, inicio, n)
            inicio += n
            numero = CByte((numero + 1) Mod 256)
            If ultimo Then Exit Do
        Loop
    End Sub

#End Region

#Region "Peticiones"

    Private Sub Prelogin(s As BinaryWriter)
        ' Opciones: versión, cifrado (2 = no soportado), instancia, MARS; después sus datos
        Dim fichas As Byte() = {0, 1, 2, 4}
        Dim opciones As Byte()() = {New Byte() {12, 0, 7, 208, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim posicion As Integer = opciones.Length * 5 + 1
        For i = 0 To opciones.Length - 1
            s.Write(New Byte() {fichas(i), 0, CByte(posicion), 0, CByte(opciones(i).Length)})
            posicion += opciones(i).Length
        Next
        s.Write(CByte(&HFF))
        For Each opcion In opciones
            s.Write(opcion)
        Next
    End Sub

    ' Se acepta cualquier usuario
    Private Sub Login(s As BinaryWriter)
        ' The database named in the login is ignored, and the reply always reports CursoBasico,
        ' whereas SQL Server switches to the database the client requested.
        Dim baseDatos As String = "CursoBasico"
        s.Write(CByte(&HE3)) : s.Write(CShort(3 + 2 * baseDatos.Length + 2 * 6)) : s.Write(CByte(1))
        BVarchar(s, baseDatos) : BVarchar(s, "master")
        s.Write(CByte(&HE3)) : s.Write(CShort(8)) : s.Write(CByte(7)) : s.Write(CByte(5)) : s.Write(Intercalacion) : s.Write(CByte(0))
        Dim programa As String = "SQL Server stand-in"
        s.Write(CByte(&HAD)) : s.Write(CShort(10 + 2 * programa.Length)) : s.Write(CByte(1))
        s.Write(New Byte() {&H74, 0, 0, &H4}) : BVarchar(s, programa) : s.Write(New Byte() {12, 0, 7, 208})
        Fin(s, DONE, 0, 0)
    End Sub

    Private Sub Lote(datos As Byte(), s As BinaryWriter)
        Dim encabezados As Integer = BitConverter.ToInt32(datos, 0)
        Dim sql As String = Encoding.Unicode.GetString(datos, encabezados, datos.Length - encabezados)
        Dim masiva As Match = Regex.Match(sql, "^\s*insert\s+bulk\s+(\S+)", RegexOptions.IgnoreCase)

        If masiva.Success Then
            tablaMasiva = masiva.Groups(1).Value.Replace("[", "").Replace("]", "")
            Fin(s, DONE, 0, 0)
            Return
        End If

        Responder(s, Function() motor.EjecutarLote(sql, Nothing), False)
    End Sub

    Private Sub Rpc(datos As Byte(), s As BinaryWriter)
        Dim p As Integer = BitConverter.ToInt32(datos, 0)
        Dim largo As Integer = BitConverter.ToUInt16(datos, p)
        Dim nombre As String
        p += 2
        If largo = &HFFFF Then
            ' Procedimiento por número: 10 es sp_executesql
            nombre = If(BitConverter.ToUInt16(datos, p) = 10, "sp_executesql", "")
            p += 2
        Else
            nombre = Encoding.Unicode.GetString(datos, p, largo * 2)
            p += largo * 2
        End If
        p += 2

        Dim valores As New List(Of Object)
        Dim parametros As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While p < datos.Length
            Dim nombreParametro As String = Encoding.Unicode.GetString(datos, p + 1, datos(p) * 2)
            p += 2 + datos(p) * 2
            Dim valor As Object = LeerValor(datos, p, LeerTipo(datos, p))
            valores.Add(valor)
            If nombreParametro <> "" Then parametros(nombreParametro) = valor
        End While

        If nombre.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Responder(s, Function() motor.EjecutarLote(CStr(valores(0)), parametros), True)
        Else
            Responder(s, Function() motor.EjecutarProcedimiento(nombre, parametros), True)
        End If
    End Sub

    ' Carga masiva de SqlBulkCopy: COLMETADATA del cliente, filas y DONE
    Private Sub CargaMasiva(datos As Byte(), s As BinaryWriter)
        Dim columnas As New List(Of Columna)
        Dim filas As New List(Of Object())
        Dim p As Integer = 3
        For i = 1 To BitConverter.ToUInt16(datos, 1)
            p += 6
            Dim columna As Columna = LeerTipo(datos, p)
            columna.Nombre = Encoding.Unicode.GetString(datos, p + 1, datos(p) * 2)
            p += 1 + datos(p) * 2
            columnas.Add(columna)
        Next
        While datos(p) = &HD1
            p += 1
            filas.Add(columnas.Select(Function(c) LeerValor(datos, p, c)).ToArray())
        End While

        Try
            Fin(s, DONE, CUENTA, motor.InsertarFilas(tablaMasiva, columnas, filas))
        Catch ex As Exception
            ErrorSql(s, ex.Message)
        End Try
    End Sub

    ' Petición del administrador de transacciones: 5 inicia, 7 confirma y 8 revierte; responde con el
    ' ENVCHANGE (8, 9 o 10) que lleva el descriptor de la transacción
    Private Sub Transaccion(datos As Byte(), s As BinaryWriter)
        Dim peticion As Integer = BitConverter.ToUInt16(datos, BitConverter.ToInt32(datos, 0))
        ' The descriptor is always 1, so every transaction looks alike to the client, whereas SQL
        ' Server gives each transaction its own descriptor.
        Dim descriptor As Byte() = BitConverter.GetBytes(1L)
        Try
            ' Any request other than 5 or 7, including a save point, is handled as a rollback
            ' here, while SQL Server treats those requests separately.
            motor.Transaccion(If(peticion = 5, "BEGIN", If(peticion = 7, "COMMIT", "ROLLBACK")))
            transaccionAbierta = peticion = 5
            s.Write(CByte(&HE3)) : s.Write(CShort(11)) : s.Write(CByte(If(peticion = 5, 8, peticion + 2)))
            If peticion = 5 Then
                s.Write(CByte(8)) : s.Write(descriptor) : s.Write(CByte(0))
            Else
                s.Write(CByte(0)) : s.Write(CByte(8)) : s.Write(descriptor)
            End If
            Fin(s, DONE, 0, 0)
        Catch ex As Exception
            ErrorSql(s, ex.Message)
        End Try
    End Sub

#End Region

#Region "Tipos y valores"

    Private Shared Function LeerTipo(d As Byte(), ByRef p As Integer) As Columna
        Dim c As New Columna With {.Tipo = d(p)}
        p += 1
        Select Case c.Tipo
            Case &H26, &H68, &H6D
                c.Longitud = d(p)
                p += 1
            Case &HA7, &HAF, &HE7, &HEF
                c.Longitud = BitConverter.ToUInt16(d, p)
                p += 7
            Case &H30, &H32 : c.Longitud = 1
            Case &H34 : c.Longitud = 2
            Case &H38 : c.Longitud = 4
            Case &H7F, &H3E : c.Longitud = 8
            Case Else
                ' Only the types listed here can be read; a parameter or bulk-copy column of any
                ' other type, such as datetime or decimal, throws, while SQL Server accepts them.
                Throw New NotSupportedException($"Tipo TDS {c.Tipo} no soportado")
        End Select
        Return c
    End Function

    Private Shared Function LeerValor(d As Byte(), ByRef p As Integer, c As Columna) As Object
        Dim n As Integer = c.Longitud

        Select Case c.Tipo
            Case &HA7, &HAF, &HE7, &HEF
                Dim texto As Byte()
                If c.Longitud = &HFFFF Then
                    texto = LeerPlp(d, p)
                Else
                    n = BitConverter.ToUInt16(d, p)
                    p += 2
                    texto = If(n = &HFFFF, Nothing, d.Skip(p).Take(n).ToArray())
                    p += If(n = &HFFFF, 0, n)
                End If
                If texto Is Nothing Then Return DBNull.Value
                Return If(c.Tipo = &HA7 OrElse c.Tipo = &HAF, Ansi.GetString(texto), Encoding.Unicode.GetString(texto))
            Case &H26, &H68, &H6D
                n = d(p)
                p += 1
                If n = 0 Then Return DBNull.Value
        End Select

        Dim valor As Object
        Select Case c.Tipo
            Case &H68, &H32 : valor = d(p) <> 0
            Case &H6D, &H3E : valor = If(n = 4, CDbl(BitConverter.ToSingle(d, p)), BitConverter.ToDouble(d, p))
            Case Else : valor = If(n = 1, CLng(d(p)), If(n = 2, CLng(BitConverter.ToInt16(d, p)), If(n = 4, CLng(BitConverter.ToInt32(d, p)), BitConverter.ToInt64(d, p))))
        End Select
        p += n
        Return valor
    End Function

    ' Valor PLP (varchar(max) / nvarchar(max)): largo total y trozos hasta uno de largo 0
    Private Shared Function LeerPlp(d As Byte(), ByRef p As Integer) As Byte()
        Dim total As ULong = BitConverter.ToUInt64(d, p)
        p += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim datos As New MemoryStream()
        Do
            Dim trozo As Integer = BitConverter.ToInt32(d, p)
            p += 4
            If trozo = 0 Then Return datos.ToArray()
            datos.Write(d, p, trozo)
            p += trozo
        Loop
    End Function

    Private Shared Sub EscribirValor(s As BinaryWriter, c As Columna, valor As Object)
        If c.Tipo = Motor.VARCHAR OrElse c.Tipo = Motor.NVARCHAR Then
            If valor Is DBNull.Value Then
                s.Write(UShort.MaxValue)
                Return
            End If
            Dim texto As Byte() = If(c.Tipo = Motor.VARCHAR, Ansi, Encoding.Unicode).GetBytes(Convert.ToString(valor, Globalization.CultureInfo.InvariantCulture))
            s.Write(CUShort(texto.Length))
            s.Write(texto)
            Return
        End If

        If valor Is DBNull.Value Then
            s.Write(CByte(0))
            Return
        End If
        s.Write(CByte(c.Longitud))
        Select Case c.Tipo
            Case Motor.BITN : s.Write(CByte(If(Convert.ToBoolean(valor), 1, 0)))
            Case Motor.FLTN : s.Write(Convert.ToDouble(valor))
            Case Else
                Dim numero As Long = Convert.ToInt64(valor)
                s.Write(BitConverter.GetBytes(numero), 0, c.Longitud)
        End Select
    End Sub

#End Region

#Region "Respuestas"

    ''' <summary>COLMETADATA, ROW y DONE de cada resultado; un error se responde con ERROR y DONE.</summary>
    Private Sub Responder(s As BinaryWriter, ejecutar As Func(Of List(Of Resultado)), procedimiento As Boolean)
        Dim resultados As List(Of Resultado)
        Try
            resultados = ejecutar()
        Catch ex As Exception
            ErrorSql(s, ex.Message)
            Return
        End Try

        For Each r In resultados
            If r.Columnas IsNot Nothing Then
                s.Write(CByte(&H81))
                s.Write(CShort(r.Columnas.Count))
                For Each c In r.Columnas
                    s.Write(0)
                    s.Write(CShort(If(c.Identidad, &H10, &H1)))
                    s.Write(c.Tipo)
                    If c.Tipo = Motor.VARCHAR OrElse c.Tipo = Motor.NVARCHAR Then
                        s.Write(CShort(c.Longitud))
                        s.Write(Intercalacion)
                    Else
                        s.Write(CByte(c.Longitud))
                    End If
                    BVarchar(s, c.Nombre)
                Next
                For Each fila In r.Filas
                    s.Write(CByte(&HD1))
                    For i = 0 To fila.Length - 1
                        EscribirValor(s, r.Columnas(i), fila(i))
                    Next
                Next
            End If
            Fin(s, If(procedimiento, DONEINPROC, DONE), MAS Or CUENTA, If(r.Columnas Is Nothing, r.Afectadas, r.Filas.Count))
        Next

        If procedimiento Then
            ' The return status is always 0 and no output parameters are sent, whereas SQL Server
            ' returns the procedure's RETURN value and its OUTPUT parameters.
            s.Write(CByte(&H79))
            s.Write(0)
        End If
        Fin(s, If(procedimiento, DONEPROC, DONE), 0, 0)
    End Sub

    Private Shared Sub ErrorSql(s As BinaryWriter, mensaje As String)
        Dim servidor As String = "127.0.0.1"
        s.Write(CByte(&HAA))
        s.Write(CShort(4 + 1 + 1 + 2 + 2 * mensaje.Length + 1 + 2 * servidor.Length + 1 + 4))
        s.Write(50000) : s.Write(CByte(1)) : s.Write(CByte(16))
        s.Write(CShort(mensaje.Length)) : s.Write(Encoding.Unicode.GetBytes(mensaje))
        BVarchar(s, servidor) : BVarchar(s, "") : s.Write(1)
        Fin(s, DONE, ERR, 0)
    End Sub

    Private Shared Sub Fin(s As BinaryWriter, token As Byte, estado As Short, filas As Long)
        s.Write(token) : s.Write(estado) : s.Write(CShort(&HC1)) : s.Write(filas)
    End Sub

    Private Shared Sub BVarchar(s As BinaryWriter, texto As String)
        s.Write(CByte(texto.Length))
        s.Write(Encoding.Unicode.GetBytes(texto))
    End Sub

#End Region

End Class
