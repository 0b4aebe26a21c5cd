''' <summary>
''' Start of the program: "AsignaGruposCursoBasico.exe usuario facultad" opens the assignment screen and
''' "AsignaGruposCursoBasico.exe paquetes" the package generator, both on the connection-string setting.
''' </summary>
Module Inicio
    Sub Main(args As String())
        Application.EnableVisualStyles()
        Dim cadena As String = My.Settings.CadenaConexion

        If args.Length = 1 AndAlso args(0) = "paquetes" Then
            Application.Run(New FGeneraPaquetes(cadena))
        Else
            Application.Run(New FAsignarGrupos(cadena, args(0), args(1)))
        End If
    End Sub
End Module
