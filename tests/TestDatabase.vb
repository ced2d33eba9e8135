''' <summary>
''' Runs SQL on the database of the TVDisplay connection string in the folder that DataDirectory
''' names: a new one per test for the business rules, the running site's for the page tests.
''' </summary>
Public Module TestDatabase
    Public Sub UseFolder(ByVal folder As String)
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
    End Sub

    ''' <summary>Runs the SQL with the values bound in order to @p0, @p1, ...</summary>
    Public Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Dim setting = Configuration.ConfigurationManager.ConnectionStrings("TVDisplay")
        Using connection As DbConnection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            connection.ConnectionString = setting.ConnectionString
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    Dim parameter As DbParameter = command.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = values(i)
                    command.Parameters.Add(parameter)
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
