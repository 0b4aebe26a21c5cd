' Stand-in for Microsoft SQL Server: listens on 127.0.0.1 and answers System.Data.SqlClient in TDS
' over a SQLite file. Use: SqlServerStandIn [--port N] archivo.db [script.sql ...]
' The T-SQL scripts (batches split on GO lines) run only when the file is new.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Function Main(args As String()) As Integer
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim puerto As Integer = 1433
        Dim argumentos As List(Of String) = args.ToList()
        Dim indicePuerto As Integer = argumentos.IndexOf("--port")
        If indicePuerto >= 0 Then
            puerto = CInt(argumentos(indicePuerto + 1))
            argumentos.RemoveRange(indicePuerto, 2)
        End If

        Dim nueva As Boolean = Not File.Exists(argumentos(0))
        Dim motor As New Motor(argumentos(0))
        For Each script In If(nueva, argumentos.Skip(1), Enumerable.Empty(Of String)())
            For Each lote In Regex.Split(File.ReadAllText(script), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If lote.Trim() = "" Then Continue For
                Try
                    motor.EjecutarLote(lote, Nothing)
                Catch ex As Exception
                    Console.Error.WriteLine($"{script}: {ex.Message}{Environment.NewLine}{lote}")
                    Return 1
                End Try
            Next
        Next

        Dim servidor As New TcpListener(IPAddress.Loopback, puerto)
        servidor.Start()
        Console.WriteLine($"Escuchando en 127.0.0.1:{CType(servidor.LocalEndpoint, IPEndPoint).Port}")
        Do
            Dim sesion As New Sesion(servidor.AcceptTcpClient(), motor)
            Dim hilo As New Thread(AddressOf sesion.Atender) With {.IsBackground = True}
            hilo.Start()
        Loop
    End Function
End Module
