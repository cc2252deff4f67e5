''' <summary>
''' The stand-in SQL Server (stubs/SqlServer) as the program's own code uses it: the connection check, a data
''' class round trip, errors, the start's database upgrade and grid saves through SqlCommandBuilder.
''' </summary>
Public Class SqlServerStandInTests

    Public Sub New()
        UseTestDatabase()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' A stand-in SQL Server of the test's own, on a free port with a fresh database made from the schema
    ''' (tests/run.sh names the server in VRMS_SQLSERVER_DLL); ended on Dispose.
    ''' </summary>
    Private NotInheritable Class FreshServer
        Implements IDisposable

        Private ReadOnly m_prcServer As Process
        Private ReadOnly m_strFolder As String
        Public ReadOnly ConnectionString As String

        Public Sub New()
            Dim intPort As Integer = FreePort()
            m_strFolder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
            IO.Directory.CreateDirectory(m_strFolder)
            Dim psiServer As New ProcessStartInfo("dotnet", String.Format("""{0}"" {1} ""{2}"" ""{3}""",
                Environment.GetEnvironmentVariable("VRMS_SQLSERVER_DLL"), intPort, IO.Path.Combine(m_strFolder, "test.db"),
                SchemaFile()))
            psiServer.UseShellExecute = False
            psiServer.RedirectStandardOutput = True
            m_prcServer = Process.Start(psiServer)
            Dim strLine As String = m_prcServer.StandardOutput.ReadLine()
            If strLine Is Nothing OrElse Not strLine.StartsWith("listening") Then Throw New InvalidOperationException("The stand-in SQL Server did not start.")
            ConnectionString = "Data Source=127.0.0.1," & intPort & ";Initial Catalog=Fresh;User ID=sa;Password=test"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SqlConnection.ClearAllPools()
            m_prcServer.Kill()
            m_prcServer.WaitForExit()
            IO.Directory.Delete(m_strFolder, True)
        End Sub

    End Class

    ''' <summary>Database/CreateDatabase.sql, found from the test assembly's folder upwards.</summary>
    Private Shared Function SchemaFile() As String
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(strFolder, "001_ValtatiaResourceManagementSystem"))
            strFolder = IO.Path.GetDirectoryName(strFolder.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Return IO.Path.Combine(strFolder, "001_ValtatiaResourceManagementSystem", "src", "Database", "CreateDatabase.sql")
    End Function

    Private Shared Function FreePort() As Integer
        Dim tlListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tlListener.Start()
        FreePort = CType(tlListener.LocalEndpoint, Net.IPEndPoint).Port
        tlListener.Stop()
    End Function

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
        Dim dtColumns As New DataTable
        Using daColumns As New SqlDataAdapter("SELECT [COLUMN_NAME], [DATA_TYPE], [CHARACTER_MAXIMUM_LENGTH], [IS_NULLABLE] FROM INFORMATION_SCHEMA.COLUMNS " &
                                              "WHERE [TABLE_NAME] = 'tbJobs' ORDER BY [ORDINAL_POSITION]", strConnectionString)
            daColumns.Fill(dtColumns)
        End Using
        Dim strSnapshot As String = CStr(Scalar(strConnectionString, "SELECT COUNT(*) FROM [tbDBVersion]")) & vbLf
        For Each drColumn As DataRow In dtColumns.Rows
            strSnapshot &= String.Join(" ", drColumn.ItemArray) & vbLf
        Next
        Return strSnapshot
    End Function

#End Region

    <Fact>
    Public Sub ConnectToDatabaseTrueForTheStandInFalseForAClosedPort()
        Assert.True(clsMethods.ConnectToDatabase(g_strConnectionString))
        Assert.False(clsMethods.ConnectToDatabase("Data Source=127.0.0.1," & FreePort() & ";Initial Catalog=None;User ID=sa;Password=test"))
    End Sub

    <Fact>
    Public Sub DataClassRoundTripOfGuidDateDecimalBooleanAndNull()
        Dim guidJobID As Guid = Guid.NewGuid()
        Dim dtStart As Date = New Date(2026, 3, 2, 7, 30, 15, 500)
        Dim guidJobStageID As Guid = clsDbtbJobStages.Insert(guidJobID, 1, "Rig S", 4, 100, dtStart, dtStart.AddDays(3), "", 1234.56D, 200D, 16.2D, 1500D, 300D, 20D, True, Guid.NewGuid(), Nothing, Date.Now, Nothing)

        Dim drStage As clsDbtbJobStages.clsDrtbJobStages = clsDbtbJobStages.GetDataRow(guidJobStageID)
        Assert.Equal(guidJobID, drStage("JobID"))
        Assert.Equal(dtStart, drStage("StartDate"))
        Assert.Equal(1234.56D, CDec(drStage("BudgetSale")))
        Assert.True(drStage("IsActive"))
        Assert.True(drStage.IsNull("ModifiedBy"))
        ' SQL Server compares GUIDs and dates as such: a lower-case GUID text and a date range find the row.
        Assert.Equal(1, CInt(Scalar(g_strConnectionString, "SELECT COUNT(*) FROM [tbJobStages] WHERE [JobID] = @JobID AND [StartDate] BETWEEN @From AND @To",
                                    New SqlParameter("@JobID", guidJobID.ToString().ToLower()), New SqlParameter("@From", dtStart.Date), New SqlParameter("@To", dtStart.AddSeconds(1)))))
    End Sub

    <Fact>
    Public Sub FailingStatementReachesTheCallerAsSqlException()
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(
            Function() clsDbtbJobStatus.GetDataTable(New SqlParameter("@NoSuchColumn", 1)))
        Assert.IsType(Of SqlException)(ex.InnerException)
        Assert.Contains("NoSuchColumn", ex.InnerException.Message)
    End Sub

    <Fact>
    Public Sub UpgradeOfANewDatabaseAddsNorthingAndEastingOnce()
        Using srvFresh As New FreshServer()
            DoUpgradeDatabase(srvFresh.ConnectionString, g_udUpgrades)
            Dim strAfterFirstRun As String = SchemaSnapshot(srvFresh.ConnectionString)
            DoUpgradeDatabase(srvFresh.ConnectionString, g_udUpgrades)

            Assert.Equal("1.0.0.1", Scalar(srvFresh.ConnectionString, "SELECT [Value] FROM [tbDBVersion] WHERE [Property] = 'DatabaseVersion'"))
            Assert.Contains("Northing nvarchar 50 YES" & vbLf & "Easting nvarchar 50 YES" & vbLf, strAfterFirstRun)
            Assert.Equal(strAfterFirstRun, SchemaSnapshot(srvFresh.ConnectionString))
        End Using
    End Sub

    <Fact>
    Public Sub CommandBuilderSavesAnAliasedSelectWithAKeyAndRefusesOneWithout()
        Dim guidJobID As Guid = Guid.NewGuid()
        Scalar(g_strConnectionString, "INSERT INTO [tbJobs] ([JobID], [TenderNumber], [JobName], [IsLock], [IsActive], [CreatedDate]) VALUES (@JobID, 'T-1', 'Builder job', 0, 1, @Date)",
               New SqlParameter("@JobID", guidJobID), New SqlParameter("@Date", Date.Now))
        ' As frmJobsView1 reads jobs: aliased columns and computed ones beside the key.
        Dim daJobs As New SqlDataAdapter("Select Distinct j.JobID, j.TenderNumber as [Tender Number], j.JobName as [Job Name], '' as [StartDate], j.IsActive, j.CreatedDate " &
                                         "FROM tbJobs as j WHERE j.JobID = @JobID", g_strConnectionString)
        daJobs.SelectCommand.Parameters.AddWithValue("@JobID", guidJobID)
        Dim dtJobs As New DataTable
        daJobs.Fill(dtJobs)
        Dim cmdBuilder As New SqlCommandBuilder(daJobs)
        dtJobs.Rows(0)("Tender Number") = "T-2"
        dtJobs.Rows(0)("StartDate") = "not saved"

        Assert.Equal(1, daJobs.Update(dtJobs))
        Assert.Equal("T-2", Scalar(g_strConnectionString, "SELECT [TenderNumber] FROM [tbJobs] WHERE [JobID] = @JobID", New SqlParameter("@JobID", guidJobID)))
        Dim daNoKey As New SqlDataAdapter("SELECT TenderNumber, JobName FROM tbJobs", g_strConnectionString)
        Assert.Throws(Of InvalidOperationException)(Function() New SqlCommandBuilder(daNoKey).GetUpdateCommand())
    End Sub

End Class
