''' <summary>
''' Users, roles, documents, projects, tasks and schedules written and read back through their data
''' classes, and the typed tbTasks TableAdapter, against the stand-in server.
''' </summary>
Public Class DataUsersTests

    Public Sub New()
        UseTestDatabase()
    End Sub

    <Fact>
    Public Sub InsertedUserIsFoundByGetUserID()
        Dim strUserName As String = "user-" & Guid.NewGuid().ToString("N")
        Dim guidUserID As Guid = clsDbtbUsers.Insert(1, strUserName, Nothing, "First", "Last", Nothing, True, Date.Now, Nothing)
        Assert.Equal(guidUserID, clsDbtbUsers.GetUserID(strUserName))
        Assert.Equal(Guid.Empty, clsDbtbUsers.GetUserID("nobody-" & Guid.NewGuid().ToString("N")))
    End Sub

    <Fact>
    Public Sub CheckExistForUpdatingCountsOnlyOtherUsers()
        Dim strUserName As String = "user-" & Guid.NewGuid().ToString("N")
        Dim guidUserID As Guid = clsDbtbUsers.Insert(2, strUserName, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing)
        Assert.False(clsDbtbUsers.CheckExistForUpdating(guidUserID, strUserName))
        Assert.True(clsDbtbUsers.CheckExistForUpdating(Guid.NewGuid(), strUserName))
    End Sub

    <Fact>
    Public Sub InsertedRoleIsReadBack()
        Dim intRoleID As Integer = 1000 + (Guid.NewGuid().GetHashCode() And &HFFFFFF)
        clsDbtbRoles.Insert(intRoleID, "Role " & intRoleID, "Test role")
        Assert.Equal("Role " & intRoleID, clsDbtbRoles.GetDataRow(intRoleID).RoleName)
    End Sub

    <Fact>
    Public Sub DocumentBytesRoundTrip()
        Dim strPath As String = IO.Path.GetTempFileName()
        Dim abytData As Byte() = New Byte() {0, 1, 2, 255, 128, 0, 77}
        IO.File.WriteAllBytes(strPath, abytData)
        Dim guidDocID As Guid = clsDbtbDocs.Insert("doc.bin", clsMethods.ReadFile(strPath), True)
        IO.File.Delete(strPath)
        Dim drDoc As clsDbtbDocs.clsDrtbDocs = clsDbtbDocs.GetDataRow(guidDocID)
        Assert.Equal("doc.bin", drDoc.DocName)
        Assert.Equal(abytData, drDoc.DocData)
    End Sub

    <Fact>
    Public Sub InsertedProjectIsReadBack()
        Dim strKey As String = "P-" & Guid.NewGuid().ToString("N")
        Dim guidProjectID As Guid = clsDbtbProjects.Insert(strKey, "Project", #3/2/2026 7:30:00 AM#)
        Dim drProject As clsDbtbProjects.clsDrtbProjects = clsDbtbProjects.GetDataRow(guidProjectID)
        Assert.Equal(strKey, drProject.ProjectKey)
        Assert.Equal(#3/2/2026 7:30:00 AM#, drProject.ProjectStartTime)
    End Sub

    <Fact>
    Public Sub InsertedTaskIsReadBack()
        Dim guidParentID As Guid = Guid.NewGuid()
        Dim guidTaskID As Guid = clsDbtbTasks.Insert("K1", "Drill", #3/2/2026#, "5", guidParentID, 40, New Byte() {9, 8}, "Rig 7")
        Dim drTask As clsDbtbTasks.clsDrtbTasks = clsDbtbTasks.GetDataRow(guidTaskID)
        Assert.Equal(guidParentID, drTask.ParentTaskID)
        Assert.Equal(40, drTask.TaskPercentComplele)
        Assert.Equal(New Byte() {9, 8}, drTask.AllProperties)
    End Sub

    <Fact>
    Public Sub InsertedScheduleIsReadBack()
        Dim guidRigID As Guid = Guid.NewGuid()
        Dim guidScheduleID As Guid = clsDbtbSchedules.Insert(Nothing, guidRigID, "Rig 7", True, Guid.NewGuid(), Nothing, Date.Now, Nothing)
        Dim drSchedule As clsDbtbSchedules.clsDrtbSchedules = clsDbtbSchedules.GetDataRow(guidScheduleID)
        Assert.Equal(guidRigID, drSchedule.RigID)
        Assert.True(drSchedule.IsJobStageIDNull())
    End Sub

    <Fact>
    Public Sub TasksTableAdapterFillsTypedTable()
        Dim guidTaskID As Guid = clsDbtbTasks.Insert("K2", "Move", Nothing, Nothing, Nothing, Nothing, Nothing, "Rig 8")
        Dim dsData As New dsResourceManagement()
        Using taTasks As New dsResourceManagementTableAdapters.tbTasksTableAdapter()
            taTasks.Connection = New SqlConnection(g_strConnectionString)
            taTasks.Fill(dsData.tbTasks)
        End Using
        Assert.Equal("Move", dsData.tbTasks.FindByTaskID(guidTaskID).TaskName)
    End Sub

End Class
