Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Replaces the connection string for this run; the value is not saved.
        ''' </summary>
        Public WriteOnly Property ChangeConnectionString As String
            Set(value As String)
                Me("CadenaConexion") = value
            End Set
        End Property
    End Class
End Namespace
