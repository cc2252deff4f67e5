''' <summary>
''' Points the program's globals at the stand-in SQL Server that tests/run.sh starts for the tests.
''' </summary>
Friend Module mdlTestDatabase

    Friend Sub UseTestDatabase()
        g_strConnectionString = Environment.GetEnvironmentVariable("VRMS_CONNECTION_STRING")
    End Sub

End Module
