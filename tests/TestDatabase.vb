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
        Cylaza.Mediware.CAS.Core.DataAccess.Execute(sql, values)
    End Sub
End Module
