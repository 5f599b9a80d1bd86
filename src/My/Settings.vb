Namespace My

    ''' <summary>
    ''' Mono's settings provider leaves out the connectionStrings section of Scontistica.exe.config,
    ''' where the .NET Framework reads the connection-string settings from; they are read from there.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings

        Default Public Overrides Property Item(ByVal propertyName As String) As Object
            Get
                Dim cs As Global.System.Configuration.ConnectionStringSettings = Global.System.Configuration.ConfigurationManager.ConnectionStrings("Scontistica.My.MySettings." & propertyName)
                If cs IsNot Nothing Then Return cs.ConnectionString
                Return MyBase.Item(propertyName)
            End Get
            Set(ByVal value As Object)
                MyBase.Item(propertyName) = value
            End Set
        End Property

    End Class

End Namespace
