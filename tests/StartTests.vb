''' <summary>
''' The start: the database check and upgrade, the user from the login name and their role, then the screen.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Each test gets its own instance, so this runs before every test; it points the settings back
    ''' at the shared test database after the unreachable-database test has overwritten the
    ''' connection string.
    ''' </summary>
    Public Sub New()
        UseTestDatabase()
        g_AppSettings.ConnectionString = g_strConnectionString
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Gives the login name's user (if any) another name, so the login name is unknown.
    ''' </summary>
    Private Shared Sub ForgetLoginUser()
        ' The user is renamed rather than deleted, so afterwards no row has Environment.UserName,
        ' and a StartUp lookup by login name finds nothing unless a test inserts a user.
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("UPDATE [tbUsers] SET [UserName] = @Other WHERE [UserName] = @UserName", scConnection)
                scCommand.Parameters.AddWithValue("@Other", Guid.NewGuid().ToString())
                scCommand.Parameters.AddWithValue("@UserName", Environment.UserName)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A stand-in SQL Server of the test's own, on a free port with a fresh database made from the schema
    ''' (tests/run.sh names the server in VRMS_SQLSERVER_DLL); ended on Dispose.
    ''' </summary>
    Private NotInheritable Class FreshServer
        Implements IDisposable

        Private ReadOnly m_prcServer As Process
        Private ReadOnly m_strFolder As String
        ''' <summary>
        ''' ConnectionString is set only after the server's first output line starts with
        ''' "listening"; otherwise the constructor throws and no instance exists.
        ''' </summary>
        Public ReadOnly ConnectionString As String

        Public Sub New()
            Dim intPort As Integer = FreePort()
            m_strFolder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
            IO.Directory.CreateDirectory(m_strFolder)
            ' The process gets four arguments: the server assembly path from VRMS_SQLSERVER_DLL,
            ' the port, a database file in the new temp folder, and the schema script. Every
            ' argument but the port is quoted.
            Dim psiServer As New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}"" ""{3}""",
                Environment.GetEnvironmentVariable("VRMS_SQLSERVER_DLL"), intPort, IO.Path.Combine(m_strFolder, "test.db"),
                SchemaFile()))
            psiServer.UseShellExecute = False
            psiServer.RedirectStandardOutput = True
            m_prcServer = Process.Start(psiServer)
            ' Reading the first line blocks until the server prints it, so the constructor waits
            ' for the server to be ready. A Nothing line means the process ended without any
            ' output.
            Dim strLine As String = m_prcServer.StandardOutput.ReadLine()
            If strLine Is Nothing OrElse Not strLine.StartsWith("listening") Then Throw New InvalidOperationException("The stand-in SQL Server did not start.")
            ' Initial Catalog is "Fresh", so this reaches the new database and not the shared one
            ' in g_strConnectionString.
            ConnectionString = "Data Source=127.0.0.1," & intPort & ";Initial Catalog=Fresh;User ID=sa;Password=test"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Clearing the pools first drops idle pooled connections to this server before its
            ' process is killed.
            SqlConnection.ClearAllPools()
            m_prcServer.Kill()
            ' Waiting for exit before the folder is deleted means the process no longer runs when
            ' its database file is removed.
            m_prcServer.WaitForExit()
            IO.Directory.Delete(m_strFolder, True)
        End Sub

    End Class

    ''' <summary>Database/CreateDatabase.sql, found from the test assembly's folder upwards.</summary>
    Private Shared Function SchemaFile() As String
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test output folder until a parent holds a
        ' ValtatiaResourceManagementSystem folder. TrimEnd drops a trailing separator so that
        ' GetDirectoryName yields the parent and not the same folder. If no such folder exists,
        ' GetDirectoryName returns Nothing at the root and Path.Combine throws.
        Do Until IO.Directory.Exists(IO.Path.Combine(strFolder, "ValtatiaResourceManagementSystem"))
            strFolder = IO.Path.GetDirectoryName(strFolder.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Return IO.Path.Combine(strFolder, "ValtatiaResourceManagementSystem", "src", "Database", "CreateDatabase.sql")
    End Function

    Private Shared Function FreePort() As Integer
        ' Binding to port 0 lets the OS pick a free port. The listener is stopped at once so the
        ' server process can bind that port.
        Dim tlListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tlListener.Start()
        FreePort = CType(tlListener.LocalEndpoint, Net.IPEndPoint).Port
        tlListener.Stop()
    End Function

    ''' <summary>
    ''' Opens a new connection for each call and returns the first column of the first row, or
    ''' Nothing when no row comes back. Callers may pass no parameters.
    ''' </summary>
    Private Shared Function Scalar(ByVal strConnectionString As String, ByVal strSQL As String, ParamArray aspParams() As SqlParameter) As Object
        Using scConnection As New SqlConnection(strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Return scCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The version row and the columns of tbJobs as the catalog gives them, one line each.</summary>
    Private Shared Function SchemaSnapshot(ByVal strConnectionString As String) As String
        ' The snapshot is plain text so that two runs compare with one Assert.Equal. Its first
        ' line is the tbDBVersion row count, then one line per tbJobs column in ordinal order.
        Dim dtColumns As New DataTable
        Using daColumns As New SqlDataAdapter("SELECT [COLUMN_NAME], [DATA_TYPE], [CHARACTER_MAXIMUM_LENGTH], [IS_NULLABLE] FROM INFORMATION_SCHEMA.COLUMNS " &
                                              "WHERE [TABLE_NAME] = 'tbJobs' ORDER BY [ORDINAL_POSITION]", strConnectionString)
            daColumns.Fill(dtColumns)
        End Using
        Dim strSnapshot As String = CStr(Scalar(strConnectionString, "SELECT COUNT(*) FROM [tbDBVersion]")) & vbLf
        For Each drColumn As DataRow In dtColumns.Rows
            ' String.Join calls ToString on each item, so a DBNull maximum length becomes empty
            ' text, as for an int column. A string column gives a line such as "Easting nvarchar
            ' 50 YES".
            strSnapshot &= String.Join(" ", drColumn.ItemArray) & vbLf
        Next
        Return strSnapshot
    End Function

#End Region

    <Fact>
    Public Sub KnownUserReachesTheNamedScreenWithTheGlobalsOfTheirRole()
        ' After this, the Insert below holds the only user with the login name, so StartUp finds
        ' that row.
        ForgetLoginUser()
        ' Role 3 is the seeded "View Only".
        Dim guidUserID As Guid = clsDbtbUsers.Insert(3, Environment.UserName, Nothing, Nothing, Nothing, Nothing, True, Date.Now, Nothing)
        ' The argument names the form class to open, and StartUp hands back the form, which Using
        ' disposes.
        Using frmScreen As Form = StartUp(New String() {"frmSchedulesPeriod_Copy"})
            Assert.IsType(Of frmSchedulesPeriod_Copy)(frmScreen)
        End Using
        ' The globals stay set after the form is disposed, so they are checked here.
        Assert.Equal(guidUserID, g_guidUserID)
        Assert.Equal(guidUserID, g_userInfo.UserID)
        Assert.True(g_blnIsViewOnlyUser)
        Assert.False(g_blnIsAdmin)
        ' An unknown screen name makes StartUp return Nothing after one message box, which
        ' AnswerMessageBoxes closes with OK and records.
        Dim lstMessages = AnswerMessageBoxes(Sub() Assert.Null(StartUp(New String() {"frmNoSuchScreen"})))
        Assert.Equal("There is no screen frmNoSuchScreen.", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub UnknownLoginNameEndsWithItsMessage()
        ' With no user row for the login name, StartUp shows exactly one message and returns no
        ' form.
        ForgetLoginUser()
        Dim frmScreen As Form = Nothing
        Dim lstMessages = AnswerMessageBoxes(Sub() frmScreen = StartUp(New String() {}))
        Assert.Null(frmScreen)
        Assert.Contains("The user " & Environment.UserName & " is not a user", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub UnreachableDatabaseEndsWithItsMessage()
        ' Loopback port 1 gives the connection attempt nothing to reach. The constructor resets
        ' this setting for the next test.
        g_AppSettings.ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=None;User ID=sa;Password=x"
        Dim frmScreen As Form = Nothing
        Dim lstMessages = AnswerMessageBoxes(Sub() frmScreen = StartUp(New String() {}))
        Assert.Null(frmScreen)
        Assert.StartsWith("Cannot connect to the database", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub UpgradeOfANewDatabaseAddsNorthingAndEastingOnce()
        ' Running the upgrade twice checks that a second run changes nothing: the version row
        ' count and the tbJobs columns must match the first run's snapshot.
        Using srvFresh As New FreshServer()
            DoUpgradeDatabase(srvFresh.ConnectionString, g_udUpgrades)
            Dim strAfterFirstRun As String = SchemaSnapshot(srvFresh.ConnectionString)
            DoUpgradeDatabase(srvFresh.ConnectionString, g_udUpgrades)

            Assert.Equal("1.0.0.1", Scalar(srvFresh.ConnectionString, "SELECT [Value] FROM [tbDBVersion] WHERE [Property] = 'DatabaseVersion'"))
            ' Northing and Easting must be adjacent and in this order in the column list.
            Assert.Contains("Northing nvarchar 50 YES" & vbLf & "Easting nvarchar 50 YES" & vbLf, strAfterFirstRun)
            Assert.Equal(strAfterFirstRun, SchemaSnapshot(srvFresh.ConnectionString))
        End Using
    End Sub

    <Fact>
    Public Sub UpgradeAltersAnExistingColumnToItsNewDefinition()
        ' The new table's decimal default is written under a culture with a decimal comma; the second
        ' version asks for its NOT NULL NVARCHAR(MAX) column to be nullable.
        Dim ciCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using srvFresh As New FreshServer()
                DoUpgradeDatabase(srvFresh.ConnectionString, New UpgradeDatabase(g_udUpgrades.SelectVersionSql, g_udUpgrades.UpdateVersionSql,
                    g_udUpgrades.InsertVersionSql, g_udUpgrades.Versions(0),
                    New UpgradeVersion("2.0.0.0", New UpgradeTable("tbNotes", New UpgradeField("NoteID", SqlDbType.Int, "", -1, True),
                        New UpgradeField("Note", SqlDbType.NVarChar, "MAX"), New UpgradeField("Rate", SqlDbType.Decimal, "18", 2, False, False, 1.5D))),
                    New UpgradeVersion("2.0.0.1", New UpgradeTable("tbNotes", New UpgradeField("Note", SqlDbType.NVarChar, "MAX", -1, False, True)))))

                Assert.Equal("2.0.0.1", Scalar(srvFresh.ConnectionString, "SELECT [Value] FROM [tbDBVersion] WHERE [Property] = 'DatabaseVersion'"))
                Assert.Equal("YES", Scalar(srvFresh.ConnectionString, "SELECT [IS_NULLABLE] FROM INFORMATION_SCHEMA.COLUMNS WHERE [TABLE_NAME] = 'tbNotes' AND [COLUMN_NAME] = 'Note'"))
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ciCulture
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeTakesADateTime2FieldWithoutPrecisionAsTheDefaultScale()
        ' The stand-in server has no datetime2 columns, so the catalog row holds only what CompareColumn reads of it.
        Dim dtDesc As New Data.DataTable()
        ' The columns are untyped, so Rows.Add stores each value as a string; for example, 7
        ' becomes "7".
        For Each strColumn As String In {"datatype", "scale", "is_nullable", "is_identity", "is_primary_key"}
            dtDesc.Columns.Add(strColumn)
        Next
        Dim ufStamp As New UpgradeField("Stamp", SqlDbType.DateTime2)
        ' A field with no precision matches scale 7 and not scale 3, so it is compared as
        ' datetime2 at scale 7.
        Assert.True(ufStamp.CompareColumn(dtDesc.Rows.Add("datetime2", 7, False, False, False)))
        Assert.False(ufStamp.CompareColumn(dtDesc.Rows.Add("datetime2", 3, False, False, False)))
    End Sub

End Class
