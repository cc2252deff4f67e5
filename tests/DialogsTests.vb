Imports Infragistics.Win.UltraWinSchedule

''' <summary>
''' The dialogs as they are created with their arguments: the job stage add/edit dialog, the assign resource
''' dialog and the schedule period picker.
''' </summary>
Public Class DialogsTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs again before every test.
    ''' </summary>
    Public Sub New()
        UseTestDatabase()
        ' As the start does: the jobs table gets the columns of the upgrades (Northing, Easting).
        DoUpgradeDatabase(g_strConnectionString, g_udUpgrades)
        ' Each test gets a fresh random user ID. The save tests compare CreatedBy and ModifiedBy
        ' against it, which shows that the dialog stamps rows with g_guidUserID.
        g_guidUserID = Guid.NewGuid()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' An active piling rig named strRigName, as the stage dialog's rig list takes them.
    ''' </summary>
    Private Shared Sub AddRig(ByVal strRigName As String)
        ' The rig is written with plain SQL as an active piling rig, the kind the stage dialog's
        ' rig list takes. The name is passed as a parameter, so it is stored exactly as given.
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("INSERT INTO [tbRigs] ([RigID], [RigName], [RigModel], [ResourceType], [IsActive]) VALUES (@RigID, @RigName, 'Model D', 'Piling Rig', 1)", scConnection)
                scCommand.Parameters.AddWithValue("@RigID", Guid.NewGuid())
                scCommand.Parameters.AddWithValue("@RigName", strRigName)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Inserts an active, unlocked job with a fixed code and returns its new ID. The assign
    ''' resource test looks the job up again by JobName.
    ''' </summary>
    Private Shared Function AddJob(ByVal strJobName As String) As Guid
        Dim guidJobID As Guid = Guid.NewGuid()
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("INSERT INTO [tbJobs] ([JobID], [JobCode], [JobName], [IsLock], [IsActive]) VALUES (@JobID, 'J-D', @JobName, 0, 1)", scConnection)
                scCommand.Parameters.AddWithValue("@JobID", guidJobID)
                scCommand.Parameters.AddWithValue("@JobName", strJobName)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
        Return guidJobID
    End Function

    ''' <summary>
    ''' Shows frmDialog, runs actAction on it with its message boxes answered drAnswer, closes it; returns the texts.
    ''' </summary>
    Private Shared Function RunDialog(ByVal frmDialog As Form, ByVal actAction As Action, Optional ByVal drAnswer As DialogResult = DialogResult.OK) As List(Of String)
        ' The Using block disposes the form even when an assertion inside the action throws. Show,
        ' rather than ShowDialog, lets the action run on this thread, and DoEvents lets the form's
        ' load handling finish before the action touches its controls.
        Using frmDialog
            Dim lstMessages As List(Of String) = AnswerMessageBoxes(Sub()
                                                                        frmDialog.Show()
                                                                        Application.DoEvents()
                                                                        actAction()
                                                                    End Sub, drAnswer)
            ' Closing here still leaves Return inside the Using, so the form is disposed after its
            ' messages are handed back.
            frmDialog.Close()
            Return lstMessages
        End Using
    End Function

#End Region

    <Fact>
    Public Sub JobStageAddEditSavesANewStage()
        ' A random suffix keeps rig names distinct, because rows from earlier tests stay in the
        ' database.
        Dim strRigName As String = "Rig D-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AddRig(strRigName)
        Dim guidJobID As Guid = AddJob("Job D new")
        ' Passing only the job ID opens the dialog to add a stage, so Delete starts disabled.
        Dim frmStage As New frmJobStageAddEdit(guidJobID)
        Dim lstMessages As List(Of String) = RunDialog(frmStage,
            Sub()
                Assert.False(frmStage.btnDelete.Enabled)
                frmStage.cboRigName.Text = strRigName
                frmStage.txtStageNo.Text = "2"
                frmStage.numManpower.Value = 6
                frmStage.numProbability.Value = 80
                frmStage.dtpStartDate.Value = #4/6/2026#
                frmStage.dtpFinishDate.Value = #4/17/2026#
                ' All six amount boxes are filled, because a blank amount makes the save fail, as
                ' the blank-amount test shows. FCSale is then overwritten with 1500 to check that
                ' each box saves its own value.
                For Each txtAmount As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit In {frmStage.txtBudgetSale, frmStage.txtBudgetMargin, frmStage.txtBudgetPercent, frmStage.txtFCSale, frmStage.txtFCMargin, frmStage.txtFCPercent}
                    txtAmount.Text = "100"
                Next
                frmStage.txtFCSale.Text = "1500"
                frmStage.btnSave.PerformClick()
            End Sub)
        ' Exactly one message box is expected, the save confirmation.
        Assert.Equal({"Saved sucessfully!"}, lstMessages)

        ' The job is new and has only this one stage, so looking the row up by JobID finds it.
        Dim drStage As DataRow = clsDbtbJobStages.GetDataRow(New SqlParameter("@JobID", guidJobID))
        Assert.Equal(strRigName, CStr(drStage("RigName")))
        Assert.Equal(2, CInt(drStage("StageNo")))
        Assert.Equal(6, CInt(drStage("Manpower")))
        ' Only the day part is compared, so any time of day stored with the finish date does not
        ' matter.
        Assert.Equal(#4/17/2026#, CDate(drStage("FinishDate")).Date)
        Assert.Equal(1500D, CDec(drStage("FCSale")))
        Assert.True(CBool(drStage("IsActive")))
        Assert.Equal(g_guidUserID, CType(drStage("CreatedBy"), Guid))
    End Sub

    <Fact>
    Public Sub JobStageAddEditShowsAndUpdatesAStage()
        Dim strRigName As String = "Rig D-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AddRig(strRigName)
        Dim guidJobID As Guid = AddJob("Job D edit")
        ' Insert takes the job, stage 1, the rig, manpower 4, probability 50, start, finish, an
        ' empty status, budget sale 1000, margin 200 and percent 20, forecast 1200, 300 and 25,
        ' active, a random creator, no modifier, created now, no modified date.
        Dim guidJobStageID As Guid = clsDbtbJobStages.Insert(guidJobID, 1, strRigName, 4, 50, #5/4/2026#, #5/8/2026#, "", 1000D, 200D, 20D, 1200D, 300D, 25D, True, Guid.NewGuid(), Nothing, Date.Now, Nothing)
        ' Passing an existing row opens the dialog in edit mode with the stage's values loaded,
        ' and Delete enabled.
        Dim frmStage As New frmJobStageAddEdit(guidJobID, clsDbtbJobStages.GetDataRow(guidJobStageID))
        Dim lstMessages As List(Of String) = RunDialog(frmStage,
            Sub()
                Assert.Equal(strRigName, frmStage.cboRigName.Text)
                Assert.Equal(4D, frmStage.numManpower.Value)
                Assert.Equal(#5/8/2026#, frmStage.dtpFinishDate.Value.Date)
                Assert.True(frmStage.btnDelete.Enabled)
                frmStage.numManpower.Value = 9
                frmStage.txtFCSale.Text = "2500"
                frmStage.btnSave.PerformClick()
            End Sub)
        Assert.Equal({"Saved sucessfully!"}, lstMessages)

        Dim drStage As DataRow = clsDbtbJobStages.GetDataRow(guidJobStageID)
        Assert.Equal(9, CInt(drStage("Manpower")))
        Assert.Equal(2500D, CDec(drStage("FCSale")))
        ' BudgetSale keeps the loaded 1000 although it was not edited, so fields left untouched
        ' are saved back as they were.
        Assert.Equal(1000D, CDec(drStage("BudgetSale")))
        Assert.Equal(strRigName, CStr(drStage("RigName")))
        Assert.Equal(g_guidUserID, CType(drStage("ModifiedBy"), Guid))
    End Sub

    <Fact>
    Public Sub JobStageAddEditRefusesABlankAmountAndKeepsTheStageReadable()
        Dim guidJobID As Guid = AddJob("Job D blank")
        ' This rig name is never added to tbRigs, yet the dialog still opens on the stage and the
        ' save reaches the database.
        Dim guidJobStageID As Guid = clsDbtbJobStages.Insert(guidJobID, 1, "Rig D blank", 4, 50, #5/4/2026#, #5/8/2026#, "", 1000D, 200D, 20D, 1200D, 300D, 25D, True, Guid.NewGuid(), Nothing, Date.Now, Nothing)
        Dim frmStage As New frmJobStageAddEdit(guidJobID, clsDbtbJobStages.GetDataRow(guidJobStageID))
        Dim lstMessages As List(Of String) = RunDialog(frmStage,
            Sub()
                frmStage.numManpower.Value = 9
                ' An empty FCSale reaches SQL Server as text that cannot convert to numeric. The
                ' error is shown in a single message box instead of being thrown.
                frmStage.txtFCSale.Text = ""
                frmStage.btnSave.PerformClick()
            End Sub)
        Assert.Contains("Error converting data type nvarchar to numeric.", Assert.Single(lstMessages))

        ' After the failed save, both fields keep their old values, and manpower is still 4
        ' although it was changed to 9, so none of the update was applied.
        Dim drStage As DataRow = clsDbtbJobStages.GetDataRow(guidJobStageID)
        Assert.Equal(1200D, CDec(drStage("FCSale")))
        Assert.Equal(4, CInt(drStage("Manpower")))
    End Sub

    <Fact>
    Public Sub JobStageAddEditDeleteRetiresTheStage()
        Dim guidJobID As Guid = AddJob("Job D delete")
        Dim guidJobStageID As Guid = clsDbtbJobStages.Insert(guidJobID, 1, "Rig D gone", 4, 50, #5/4/2026#, #5/8/2026#, "", 1000D, 200D, 20D, 1200D, 300D, 25D, True, Guid.NewGuid(), Nothing, Date.Now, Nothing)
        Dim frmStage As New frmJobStageAddEdit(guidJobID, clsDbtbJobStages.GetDataRow(guidJobStageID))
        ' DialogResult.Yes answers the confirmation question, which lets the delete go ahead and
        ' its success message appear.
        Dim lstMessages As List(Of String) = RunDialog(frmStage, Sub() frmStage.btnDelete.PerformClick(), DialogResult.Yes)
        Assert.Equal({"Are you sure you want to delete this record?", "Deleted sucessfully!"}, lstMessages)
        ' Delete only clears IsActive, so GetDataRow still finds the retired row.
        Assert.False(CBool(clsDbtbJobStages.GetDataRow(guidJobStageID)("IsActive")))
    End Sub

    <Fact>
    Public Sub AssignResourceOKSetsTheDurationFromStartToFinishInclusive()
        Dim strJobName As String = "Job D " & Guid.NewGuid().ToString("N")
        Dim strRigName As String = "Rig D-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        AddJob(strJobName)
        AddRig(strRigName)
        ' A 3-day duration starting on day 1 shows a finish on day 3, because the finish picker
        ' takes the last day as included.
        Dim tskJob As New clsMyTask With {.Name = strJobName, .PercentComplete = 25, .StartDateTime = #6/1/2026#, .Duration = TimeSpan.FromDays(3)}
        Dim frmAssign As New frmAssignResource(tskJob, strRigName)
        Dim lstMessages As List(Of String) = RunDialog(frmAssign,
            Sub()
                Assert.Equal(strJobName, frmAssign.cboJobTitle.Text)
                Assert.Equal(25D, frmAssign.cboPercentComplete.Value)
                Assert.Equal(#6/3/2026#, frmAssign.dtpFinish.Value.Date)
                frmAssign.dtpStart.Value = #6/2/2026#
                ' Day 2 to day 6 inclusive makes a Duration of 5 days, as checked after the dialog
                ' closes.
                frmAssign.dtpFinish.Value = #6/6/2026#
                frmAssign.cboPercentComplete.Value = 40
                frmAssign.btnOK.PerformClick()
                ' btnOK sets DialogResult to OK. It is checked here before RunDialog closes the
                ' form.
                Assert.Equal(DialogResult.OK, frmAssign.DialogResult)
            End Sub)
        Assert.Empty(lstMessages)
        Assert.Equal(TimeSpan.FromDays(5), tskJob.Duration)
        Assert.Equal(#6/2/2026#, tskJob.StartDateTime.Date)
        Assert.Equal(40.0F, tskJob.PercentComplete)
        Assert.Equal(strJobName, tskJob.Name)
        ' RigNo gives back the rig name passed to the constructor.
        Assert.Equal(strRigName, frmAssign.RigNo)
    End Sub

    <Fact>
    Public Sub SchedulesPeriodLetsOnlyASundayBeChosen()
        Dim frmPeriod As New frmSchedulesPeriod_Copy()
        RunDialog(frmPeriod,
            Sub()
                ' Wednesday 10 June 2026: the week's Sunday is taken.
                frmPeriod.dtpFrom.Value = #6/10/2026#
                ' Choosing a Wednesday moves the picker back three days to that week's Sunday.
                Assert.Equal(#6/7/2026#, frmPeriod.dtpFrom.Value.Date)
                ' Select copies the picker's Sunday into SelectedDate.
                frmPeriod.btnSelect.PerformClick()
            End Sub)
        Assert.Equal(#6/7/2026#, frmPeriod.SelectedDate.Date)
        Assert.Equal(System.DayOfWeek.Sunday, frmPeriod.SelectedDate.DayOfWeek)

        ' SelectedDate is preset so the test can show that Cancel leaves it unchanged, even after
        ' the picker moved.
        Dim frmCancelled As New frmSchedulesPeriod_Copy With {.SelectedDate = #5/3/2026#}
        RunDialog(frmCancelled,
            Sub()
                frmCancelled.dtpFrom.Value = #6/14/2026#
                frmCancelled.btnCancel.PerformClick()
            End Sub)
        Assert.Equal(#5/3/2026#, frmCancelled.SelectedDate)
    End Sub

End Class
