''' <summary>
''' Runs SQL on the database of the TVDisplay connection string in the folder that DataDirectory
''' names: a new one per test for the business rules, the running site's for the page tests.
''' </summary>
Public Module TestDatabase
    Public Sub UseFolder(ByVal folder As String)
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
    End Sub

    Public Sub Execute(ByVal sql As String)
        Dim setting = Configuration.ConfigurationManager.ConnectionStrings("TVDisplay")
        Using connection As DbConnection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            connection.ConnectionString = setting.ConnectionString
            connection.Open()
            Using command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
