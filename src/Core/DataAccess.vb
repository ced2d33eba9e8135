Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Opens the database of web.config's "TVDisplay" connection string through its ADO.NET
    ''' provider. The values are bound in order to the parameters @p0, @p1, ...
    ''' </summary>
    Friend Class DataAccess
        ''' <summary>
        ''' Builds a command on a new, already opened connection of the configured provider. The
        ''' caller owns both and reaches the connection through command.Connection to dispose it. An
        ''' empty values array adds no parameters.
        ''' </summary>
        Private Shared Function CreateCommand(ByVal sql As String, ByVal values() As Object) As DbCommand
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("TVDisplay")
            ' The factory comes from the setting's ProviderName, so the same code serves whichever
            ' registered ADO.NET provider the config names.
            Dim connection As DbConnection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            connection.ConnectionString = setting.ConnectionString
            Dim command As DbCommand = connection.CreateCommand()
            command.CommandText = sql
            ' Names follow position: with values {"C1", 5}, "C1" binds to @p0 and 5 to @p1. SQL
            ' may use one name twice, as GetDisplayDoctorMapping does with @p1.
            For i As Integer = 0 To values.Length - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & i
                parameter.Value = values(i)
                command.Parameters.Add(parameter)
            Next
            ' Opening comes last, after the parameters are in place, so callers get a command
            ' ready to run.
            connection.Open()
            Return command
        End Function

        ''' <summary>
        ''' Copies every row into a detached DataTable, so the connection can close before the
        ''' caller reads the rows.
        ''' </summary>
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' The connection gets its own Using because disposing a DbCommand does not close the
            ' connection.
            Using command As DbCommand = CreateCommand(sql, values), connection As DbConnection = command.Connection
                dt.Load(command.ExecuteReader())
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Returns the affected row count, which the BLL methods compare with zero to answer "True"
        ''' or "False".
        ''' </summary>
        Public Shared Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using command As DbCommand = CreateCommand(sql, values), connection As DbConnection = command.Connection
                Return command.ExecuteNonQuery()
            End Using
        End Function
    End Class
End Namespace
