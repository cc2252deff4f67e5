''' <summary>
''' The data classes of jobs, job stages and job statuses against the stand-in SQL Server: what the Jobs
''' screens, the stage dialog and the job status list ask of them.
''' </summary>
Public Class DataJobsTests

    Public Sub New()
        UseTestDatabase()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' An active job at a site whose tbLocations row is named strLocationName; returns its JobID.
    ''' </summary>
    Private Shared Function AddJob(ByVal strLocationName As String) As Guid
        Dim guidJobID As Guid = Guid.NewGuid()
        Dim strAddress As String = "Site " & guidJobID.ToString()
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("INSERT INTO [tbJobs] ([JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [Address2], [IsLock], [IsActive]) " &
                                              "VALUES (@JobID, 'J-T5', 'Test job', 'T-T5', 'North', @Address2, 0, 1)", scConnection)
                scCommand.Parameters.AddWithValue("@JobID", guidJobID)
                scCommand.Parameters.AddWithValue("@Address2", strAddress)
                scCommand.ExecuteNonQuery()
            End Using
            Using scCommand As New SqlCommand("INSERT INTO [tbLocations] ([LocationID], [LocationName], [StreetAddress2], [IsActive]) " &
                                              "VALUES (@LocationID, @LocationName, @StreetAddress2, 1)", scConnection)
                scCommand.Parameters.AddWithValue("@LocationID", Guid.NewGuid())
                scCommand.Parameters.AddWithValue("@LocationName", strLocationName)
                scCommand.Parameters.AddWithValue("@StreetAddress2", strAddress)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
        Return guidJobID
    End Function

    ''' <summary>
    ''' A stage added as the stage dialog adds it, then put on a rig as the Jobs grid does (@RigID).
    ''' </summary>
    Private Shared Function AddStage(ByVal guidJobID As Guid, ByVal guidRigID As Guid, ByVal dtStart As Date, ByVal dtFinish As Date) As Guid
        Dim guidJobStageID As Guid = clsDbtbJobStages.Insert(guidJobID, 1, "Rig T5", 4, 100, dtStart, dtFinish, "", 1000D, 200D, 20D, 1500D, 300D, 20D, True, Guid.NewGuid(), Nothing, Date.Now, Nothing)
        clsDbtbJobStages.Update(guidJobStageID, New SqlParameter("@RigID", guidRigID))
        Return guidJobStageID
    End Function

#End Region

    <Fact>
    Public Sub JobStageInsertUpdateSelect()
        Dim guidJobStageID As Guid = AddStage(AddJob("Loc A"), Guid.NewGuid(), #3/2/2026#, #3/20/2026#)
        clsDbtbJobStages.Update(guidJobStageID, New SqlParameter("@Manpower", 9), New SqlParameter("@FCSale", 2500D))

        Dim drStage As clsDbtbJobStages.clsDrtbJobStages = clsDbtbJobStages.GetDataRow(guidJobStageID)
        Assert.Equal("Rig T5", drStage("RigName"))
        Assert.Equal(9, drStage("Manpower"))
        Assert.Equal(2500D, CDec(drStage("FCSale")))
        Assert.Equal(1000D, CDec(drStage("BudgetSale")))
        Assert.Equal(#3/20/2026#, drStage("FinishDate"))
        Assert.True(drStage.IsNull("ModifiedBy"))
    End Sub

    <Fact>
    Public Sub JobStagesRunningFromADateForTheExport()
        Dim guidRigID As Guid = Guid.NewGuid()
        Dim guidJobID As Guid = AddJob("Loc From")
        Dim guidRunning As Guid = AddStage(guidJobID, guidRigID, #6/1/2026#, #6/20/2026#)
        AddStage(guidJobID, guidRigID, #5/1/2026#, #6/7/2026#)

        ' As ExportToExcel reads them: the stages of one rig, picked by RigID.
        Dim adrStages() As DataRow = clsDbtbJobStages.GetJobStages(#6/8/2026#).Select("RigID='" & guidRigID.ToString() & "'")
        Assert.Single(adrStages)
        Assert.Equal(guidRunning, CType(adrStages(0)("JobStageID"), Guid))
        Assert.Equal("Loc From", adrStages(0)("LocationName"))
        Assert.Equal("J-T5", adrStages(0)("JobCode"))
        Assert.Equal(4, CInt(adrStages(0)("Manpower")))
    End Sub

    <Fact>
    Public Sub JobStagesOverlappingAPeriodForTheFCTotals()
        Dim guidRigID As Guid = Guid.NewGuid()
        Dim guidJobID As Guid = AddJob("Loc Period")
        Dim guidOverlapping As Guid = AddStage(guidJobID, guidRigID, #7/1/2026#, #7/10/2026#)
        AddStage(guidJobID, guidRigID, #7/20/2026#, #7/30/2026#)
        Dim guidNoFC As Guid = AddStage(guidJobID, guidRigID, #7/6/2026#, #7/8/2026#)
        clsDbtbJobStages.Update(guidNoFC, New SqlParameter("@FCSale", DBNull.Value))

        Dim dtStages As DataTable = clsDbtbJobStages.GetJobStages(#7/6/2026#, #7/12/2026 11:59:59 PM#)
        Dim adrStages() As DataRow = dtStages.Select("RigID='" & guidRigID.ToString() & "'", "StartDate")
        Assert.Equal(2, adrStages.Length)
        Assert.Equal(guidOverlapping, CType(adrStages(0)("JobStageID"), Guid))
        ' A stage without an FC sale counts its budget sale, as the Jobs grid shows it.
        Assert.Equal(1000D, clsMethods.ConvertToDecimal(adrStages(1)("FCSale")))
    End Sub

    <Fact>
    Public Sub JobStageDelete()
        Dim guidJobStageID As Guid = AddStage(AddJob("Loc Del"), Guid.NewGuid(), #8/3/2026#, #8/4/2026#)
        clsDbtbJobStages.Delete(guidJobStageID)
        Assert.Null(clsDbtbJobStages.GetDataRow(guidJobStageID))
    End Sub

    <Fact>
    Public Sub JobStatusUpdateRetiresARow()
        Dim guidJobStatusID As Guid = clsDbtbJobStatus.Insert("Status " & Guid.NewGuid().ToString(), True)
        ' As the job status list's Delete Row does.
        clsDbtbJobStatus.Update(guidJobStatusID, New SqlParameter("@IsActive", False))
        Dim drStatus As clsDbtbJobStatus.clsDrtbJobStatus = clsDbtbJobStatus.GetDataRow(guidJobStatusID)
        Assert.False(drStatus.IsActive)
        Assert.StartsWith("Status ", drStatus.JobStatusName)
    End Sub

    <Fact>
    Public Sub GetDataTableRefusesAParameterNameWithoutAt()
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(
            Function() clsDbtbJobStages.GetDataTable(New SqlParameter("JobStageID", Guid.NewGuid())))
        Assert.Contains("missing leading '@'", ex.Message)
    End Sub

End Class
