''' <summary>
''' The program's start: the settings, the database check and upgrade, then the first screen.
''' </summary>
Module mdlMain

    Public Sub Main(ByVal args() As String)

        Application.EnableVisualStyles()

        g_strConnectionString = g_AppSettings.ConnectionString

        If Not clsMethods.ConnectToDatabase(g_strConnectionString) Then
            MessageBox.Show("Cannot connect to the database.", "Resource Management System")
            Exit Sub
        End If

        DoUpgradeDatabase(g_strConnectionString, g_udUpgrades)

    End Sub

End Module
