' Drives a job and stage maintenance screen: a two-level grid of active jobs with their stages,
' kept in step with the database, plus a weekly Excel schedule export. btnSearch_Click loads both
' tables into a DataSet linked by the ParentChildJobStage relation. gridView_InitializeLayout
' attaches dropdowns and formulas, and gridView_InitializeRow rolls stage values up into the job
' row. Stage edits are written one column at a time from AfterCellUpdate, while job edits go
' through the stored jobs adapter in AfterRowUpdate, gated by m_blnDoUpdateJob; m_blnAddNewStage
' must be True while a new stage row is filled in code so those cell writes are not sent as
' updates. The export fills a template workbook rig by rig and adds weekly FC totals from
' CalculateFCSaleMargin.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.CalcEngine

Public Class frmJobsView1
    ''' <summary>
    ''' Jobs adapter kept after GetJobs so later row edits and the soft delete can be written back
    ''' through a SqlCommandBuilder built on it; every search replaces it.
    ''' </summary>
    Private m_daJobs As SqlDataAdapter
    ''' <summary>
    ''' Bound as the grid's top band once btnSearch_Click swaps in the table GetJobs returns;
    ''' AfterRowUpdate and the delete handler push its changes through m_daJobs.
    ''' </summary>
    Private m_dtJobs As New DataTable("tbJobs")
    Private m_daSchedules As SqlDataAdapter
    Private m_dtSchedules As New DataTable("tbSchedule")
    Private m_daJobStages As SqlDataAdapter
    ''' <summary>
    ''' Bound as the child band; replaced on every search by the table GetJobStages returns.
    ''' </summary>
    Private m_dtJobStages As New DataTable("tbJobStages")
    Private m_toolTipInfo As New UltraToolTipInfo
    ''' <summary>
    ''' Filled by ExportToExcel and reloaded from the template file on each export.
    ''' </summary>
    Private m_dataWorkbook As Infragistics.Documents.Excel.Workbook
    ''' <summary>
    ''' True while a new stage row is being populated in code; AfterCellUpdate checks it so those
    ''' first cell values are not sent as single-column updates, because the stage is inserted as a
    ''' whole instead.
    ''' </summary>
    Private m_blnAddNewStage As Boolean = False
    ''' <summary>
    ''' Set by AfterCellUpdate when a job row cell changes; AfterRowUpdate saves the job only while
    ''' it is True. It reflects only the most recent cell change.
    ''' </summary>
    Private m_blnDoUpdateJob As Boolean = False
    ''' <summary>
    ''' Returns active jobs whose name starts with strJobName, plus jobs with no name, ordered by
    ''' name. Date, status and money columns come back as empty or zero placeholders that
    ''' gridView_InitializeRow and the grid formulas fill from the stages. On a query error the
    ''' message is shown and an empty table is returned.
    ''' </summary>
    Private Function GetJobs(ByVal strJobName As String) As DataTable
        Dim dtData As DataTable = New DataTable("Jobs")
        Try
            Dim strQuery As String = "Select Distinct j.JobID, j.TenderNumber as [Tender Number], j.JobCode as [Job Number], j.JobName as [Job Name], [RegionName] as [Region], [StateName] as State, Address1 as [Site Address 1], Address2 as [Site Address 2], '' as [StartDate], '' as [FinishDate], '' as [Status], '0' as [BudgetSale], '0' as [BudgetMargin], '0' as [BudgetPercent], '0' as [FCSale], '0' as [FCMargin], '0' as [FCPercent], j.SalesManager as [Sales Manager], j.ProjectManager as [Project Manager], [ClientName] as [Client], [ProductType], j.IsLock as [Admin Lock],  j.IsActive, j.CreatedBy, j.ModifiedBy, j.CreatedDate, j.ModifiedDate FROM tbJobs as j"
            strQuery += " WHERE j.IsActive=1 AND (j.JobName LIKE @JobName OR j.JobName is null) "
            strQuery += " ORDER BY j.JobName ASC"
            m_daJobs = New SqlDataAdapter(strQuery, g_strConnectionString)
            ' The appended "%" makes this a prefix match; an empty search text becomes just "%",
            ' which matches every non-null name.
            m_daJobs.SelectCommand.Parameters.AddWithValue("@JobName", strJobName & "%")
            m_daJobs.Fill(dtData)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return dtData
    End Function
    ''' <summary>
    ''' Returns active stages with their rig name, ordered by stage number. A null FC sale or margin
    ''' falls back to the budget value through COALESCE, so the grid shows budget figures until a
    ''' forecast is entered.
    ''' </summary>
    Private Function GetJobStages(ByVal startDate As Date, ByVal endDate As Date) As DataTable
        Dim dtData As DataTable = New DataTable("JobStages")
        Try
            Dim strQuery As String = "Select js.JobStageID, js.JobID, js.StageNo, js.Probability, r.RigName , js.Manpower, js.StartDate,  js.FinishDate, js.JobStatus, js.BudgetSale, js.BudgetMargin, [BudgetPercent], COALESCE(js.FCSale,  js.BudgetSale) as [FCSale], COALESCE(js.FCMargin,  js.BudgetMargin) as [FCMargin],  [FCPercent], js.IsActive, js.CreatedBy, js.ModifiedBy, js.CreatedDate, js.ModifiedDate FROM tbJobStages as js"
            strQuery += " LEFT OUTER JOIN tbRigs as r ON js.RigID=r.RigID WHERE js.IsActive=1"
            ' An unset Date equals this literal (midnight on 1 January of year 1), which
            ' btnSearch_Click passes when the date filter is off; then every active stage is
            ' returned. Only StartDate is tested, so a stage that began before the range but runs
            ' into it is not returned.
            If startDate <> #12:00:00 AM# Then
                strQuery += "  AND  js.[StartDate] BETWEEN @StartDate AND @EndDate"
            End If
            strQuery += " ORDER BY js.StageNo ASC"
            m_daJobStages = New SqlDataAdapter(strQuery, g_strConnectionString)
            ' Must use the same condition as the clause above, so the parameters are present
            ' exactly when the query refers to them.
            If startDate <> #12:00:00 AM# Then
                m_daJobStages.SelectCommand.Parameters.AddWithValue("@StartDate", startDate)
                m_daJobStages.SelectCommand.Parameters.AddWithValue("@EndDate", endDate)
            End If
            m_daJobStages.Fill(dtData)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
        Return dtData
    End Function
    ''' <summary>
    ''' Fills the schedule template with one pair of rows per rig, the upper holding per-day
    ''' headcount and the lower the labels of stages starting that day. It then writes 13 weekly FC
    ''' figures, the year-to-date FC and a print area, and hands the workbook to SaveExport. dtFrom
    ''' is the last day of the first week shown.
    ''' </summary>
    Private Sub ExportToExcel(ByVal dtFrom As Date, ByVal strExportFileName As String)
        ' The first day of the week ending on dtFrom, six days earlier. All day columns are
        ' counted from it.
        Dim dtWeekStart As Date = dtFrom.AddDays(-6)
        ' Row that receives the week-ending date in the first day column.
        Dim nRowIndex As Integer = 7
        Dim nYearRowIndex As Integer = 8
        Dim nRigIDColIndex As Integer
        Dim nRigModelColIndex As Integer
        Dim nRigNameColIndex As Integer
        Dim nRegionColIndex As Integer
        Dim nRowDataIndex As Integer
        Dim nYardColIndex As Integer
        Dim nRowDateRangeIndex As Integer
        Dim nColumnStartIndex As Integer
        Dim nMaxColumns As Integer
        Dim nTotalRigs As Integer = 0
        Dim nMaxRigs As Integer
        ' Zero-based row of the first rig's headcount; its label row is the one below, and each
        ' rig moves this on by two.
        nRowDataIndex = 9
        nRowDateRangeIndex = nRowDataIndex
        ' Column positions of the rig's cells in its row.
        nRigNameColIndex = 6
        nRegionColIndex = 7
        nRigModelColIndex = 8
        nRigIDColIndex = 9
        nYardColIndex = 10
        nColumnStartIndex = 11
        ' Day columns past the start are capped at 90, so the last column drawn is 11 + 90 = 101.
        nMaxColumns = 90
        ' The template has row pairs for 60 rigs; more rigs stops the export.
        nMaxRigs = 60
        m_dataWorkbook = New Infragistics.Documents.Excel.Workbook
        ' The template supplies the layout and the cell fills that the headcount loop reads back.
        m_dataWorkbook = Infragistics.Documents.Excel.Workbook.Load(IO.Path.Combine(IO.Path.Combine(AppPath, "Templates"), "ForwardWordScheduleMax60Rigs.xlsx"))
        m_dataWorkbook.SetCurrentFormat(Infragistics.Documents.Excel.WorkbookFormat.Excel2007)
        Dim currWorksheet As Infragistics.Documents.Excel.Worksheet = m_dataWorkbook.Worksheets(0)
        Dim currRow As Infragistics.Documents.Excel.WorksheetRow = currWorksheet.Rows(nRowDataIndex)
        Dim dtRigs As DataTable = clsDbtbRigs.GetRigsForExporting()
        nTotalRigs = dtRigs.Rows.Count
        ' Checked before any cell is written, so an oversized rig list leaves the template
        ' unfilled and nothing is saved.
        If nTotalRigs > nMaxRigs Then
            MessageBox.Show("This worksheet is allowed max " & nMaxRigs & " Rigs only")
            Return
        End If
        currWorksheet.Rows(nRowIndex).Cells(nColumnStartIndex).Value = dtFrom
        ' Loaded once and filtered per rig below instead of querying per rig.
        Dim dtJobStages As DataTable = clsDbtbJobStages.GetJobStages(dtWeekStart)
        For Each drRig As DataRow In dtRigs.Rows
            Dim guidRigID As Guid = CType(drRig("RigID"), Guid)
            Dim strRigName As String = drRig("RigName") & ""
            Dim strRigModel As String = drRig("RigModel") & ""
            Dim strLegacyID As String = drRig("ResourceID") & ""
            Dim strRegionName As String = drRig("RegionName") & ""
            Dim strYardName As String = drRig("Address2") & ""
            ' Default identity cells; a stage still running after dtFrom overwrites the region and
            ' yard below with the job's region and location.
            currWorksheet.Rows(nRowDataIndex).Cells(nRigNameColIndex).Value = strRigName
            currWorksheet.Rows(nRowDataIndex).Cells(nRegionColIndex).Value = strRegionName
            currWorksheet.Rows(nRowDataIndex).Cells(nRigModelColIndex).Value = strRigModel
            currWorksheet.Rows(nRowDataIndex).Cells(nRigIDColIndex).Value = strLegacyID
            currWorksheet.Rows(nRowDataIndex).Cells(nYardColIndex).Value = strYardName
            ' DataTable.Select filter that matches the stage's RigID against the rig's GUID text.
            Dim aryJobStages() As DataRow = dtJobStages.Select("RigID='" & guidRigID.ToString() & "'")
            For Each drJobStage As DataRow In aryJobStages
                Dim strJobNumber As String = drJobStage("JobCode") & ""
                Dim strTenderNumber As String = drJobStage("TenderNumber") & ""
                Dim strJobName As String = drJobStage("JobName") & ""
                Dim strJobRegionName As String = drJobStage("RegionName") & ""
                Dim strJobLocationName As String = drJobStage("LocationName") & ""
                ' Stages reaching here need probability, manpower and both dates set; CInt and
                ' CDate raise an exception on DBNull, which ends the export in the click handler's
                ' message box.
                Dim nProbability As Integer = CInt(drJobStage("Probability"))
                Dim nManpower As Integer = CInt(drJobStage("Manpower"))
                Dim dtStartDate As Date = CDate(drJobStage("StartDate"))
                Dim dtFinishDate As Date = CDate(drJobStage("FinishDate"))
                Dim nMaxColIndex As Integer = nColumnStartIndex + nMaxColumns
                ' Only stages finishing after the week-ending date replace the rig's region and
                ' yard; when several do, the last one processed wins.
                If dtFinishDate > dtFrom Then
                    currWorksheet.Rows(nRowDataIndex).Cells(nRegionColIndex).Value = strJobRegionName
                    currWorksheet.Rows(nRowDataIndex).Cells(nYardColIndex).Value = strJobLocationName
                End If
                ' Worked: with dtWeekStart on a Monday, a stage starting Thursday gives a span of
                ' 3 days and begins at column 14. A stage that started earlier is clamped to
                ' dtWeekStart and column 11, so only its remaining days are drawn.
                Dim span As TimeSpan = dtStartDate - dtWeekStart
                Dim nFromColIndex As Integer
                If span.TotalDays <= 0 Then
                    dtStartDate = dtWeekStart
                    nFromColIndex = nColumnStartIndex
                Else
                    nFromColIndex = CInt(nColumnStartIndex + span.TotalDays)
                End If
                ' The finish column is inclusive: a stage from Thursday to the following Monday
                ' spans 4 days, so columns 14 to 18 are filled. Anything past column 101 is cut
                ' off.
                Dim totalSpan As TimeSpan = dtFinishDate - dtStartDate
                Dim nCompletedDays As Integer = CInt(totalSpan.TotalDays)
                Dim nToColIndex As Integer = nFromColIndex + nCompletedDays
                If nToColIndex > nMaxColIndex Then nToColIndex = nMaxColIndex
                ' False when the stage finished before the week start, leaving nothing to draw for
                ' it.
                If nFromColIndex <= nToColIndex Then
                    Dim jobInfo As String = strJobNumber & " - " & strJobName
                    ' Tentative stages are labelled by tender number with the probability
                    ' appended, as in "tender - name + 50 %"; certain ones use the job number.
                    If nProbability < 100 Then
                        jobInfo = strTenderNumber & " - " & strJobName & " + " & nProbability.ToString() & " %"
                    End If
                    'Cells merge
                    Dim strExistingJobInfo As String = currWorksheet.Rows(nRowDataIndex + 1).Cells(nFromColIndex).Value & ""
                    ' Labels of stages that start on the same day share one cell, separated by
                    ' three spaces.
                    If strExistingJobInfo.Trim() = "" Then
                        currWorksheet.Rows(nRowDataIndex + 1).Cells(nFromColIndex).Value = jobInfo
                    Else
                        currWorksheet.Rows(nRowDataIndex + 1).Cells(nFromColIndex).Value = strExistingJobInfo & "   " & jobInfo
                    End If
                    'Count headcount
                    Dim nIndex As Integer = nFromColIndex
                    ' Each day cell accumulates headcount from every stage of this rig that covers
                    ' it.
                    While nIndex <= nToColIndex
                        Dim cell As Infragistics.Documents.Excel.WorksheetCell = currWorksheet.Rows(nRowDataIndex).Cells(nIndex)
                        Dim workbookFill As Infragistics.Documents.Excel.CellFillPattern = CType(cell.CellFormat.Fill, Infragistics.Documents.Excel.CellFillPattern)
                        'Headcount
                        If nProbability < 100 Then
                            If cell.Value = Nothing Then
                                cell.ApplyFormula("=" & nManpower.ToString() & "*" & nProbability.ToString() & "*0.01")
                            Else
                                Dim dblCurrHeadCount As Double = CDbl(cell.Value)
                                cell.ApplyFormula("=" & dblCurrHeadCount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "+(" & nManpower.ToString() & "*" & nProbability.ToString() & "*0.01)")
                            End If
                            ' Gray thin diagonal stripes over the cell's existing background mark
                            ' days with tentative work.
                            cell.CellFormat.Fill = Infragistics.Documents.Excel.CellFill.CreatePatternFill(workbookFill.BackgroundColorInfo, Drawing.Color.Gray, Infragistics.Documents.Excel.FillPatternStyle.ThinDiagonalStripe)
                        Else
                            ' Certain stages add their full manpower; the first one on a day
                            ' writes a plain number.
                            If cell.Value = Nothing Then
                                cell.Value = nManpower
                            Else
                                Dim dblCurrHeadCount As Double = CDbl(cell.Value)
                                cell.ApplyFormula("=" & dblCurrHeadCount.ToString(System.Globalization.CultureInfo.InvariantCulture) & "+" & nManpower.ToString())
                            End If
                            ' A cell already shaded light blue, for example by an earlier certain
                            ' stage on the same day, turns red; otherwise it becomes light blue.
                            If workbookFill.BackgroundColorInfo.Color.Value = Color.LightBlue Then
                                cell.CellFormat.Fill = Infragistics.Documents.Excel.CellFill.CreateSolidFill(Color.Red)
                            Else
                                cell.CellFormat.Fill = Infragistics.Documents.Excel.CellFill.CreateSolidFill(Color.LightBlue)
                            End If
                        End If
                        nIndex += 1
                    End While
                End If
            Next
            ' Two rows per rig: headcount, then labels.
            nRowDataIndex += 2
        Next
        'Hide empty rows
        Dim nRowIndexToHide As Integer = nMaxRigs - nTotalRigs
        nRowIndexToHide = nRowIndexToHide * 2
        currWorksheet.HideRows(nRowDataIndex, nRowIndexToHide)

        'Build FC Sale and Margin for the next weeks
        For nWeekIndex As Integer = 0 To 12
            Dim currDate As Date = dtFrom
            currDate = currDate.AddDays(7 * nWeekIndex)
            ' Each call reads the rigs and that week's stages from the database again.
            Dim itemFCSaleMargin As clsSaleMargin = CalculateFCSaleMargin(currDate, False)
            Dim FCSaleCell As Infragistics.Documents.Excel.WorksheetCell = currWorksheet.Rows(138).Cells(nColumnStartIndex + nWeekIndex)
            Dim FCMarginCell As Infragistics.Documents.Excel.WorksheetCell = currWorksheet.Rows(139).Cells(nColumnStartIndex + nWeekIndex)
            FCSaleCell.Value = itemFCSaleMargin.FCSale
            FCMarginCell.Value = itemFCSaleMargin.FCMargin
        Next
        'Build Cummulated FC and Margin from start year
        Dim FCSaleCellYtd As Infragistics.Documents.Excel.WorksheetCell = currWorksheet.Rows(134).Cells(nColumnStartIndex)
        Dim FCMarginCellYtd As Infragistics.Documents.Excel.WorksheetCell = currWorksheet.Rows(135).Cells(nColumnStartIndex)
        ' True widens the window to start on 1 January of dtFrom's year.
        Dim itemFCSaleMarginYtd As clsSaleMargin = CalculateFCSaleMargin(dtFrom, True)
        FCSaleCellYtd.Value = itemFCSaleMarginYtd.FCSale
        FCMarginCellYtd.Value = itemFCSaleMarginYtd.FCMargin

        'Excel Report Area
        Dim nRowEndIndex As Integer = nRowIndexToHide + nRowDataIndex + 7
        Dim printArea As Infragistics.Documents.Excel.WorksheetRegion = currWorksheet.GetRegion("G3:CX" & nRowEndIndex.ToString())
        currWorksheet.PrintOptions.PrintAreas.Add(printArea)
        'Sort Columns
        Dim sortCondition As Infragistics.Documents.Excel.Sorting.SortCondition = New Infragistics.Documents.Excel.Sorting.OrderedSortCondition(Infragistics.Documents.Excel.Sorting.SortDirection.Ascending)
        SaveExport(m_dataWorkbook, strExportFileName)
    End Sub
    ''' <summary>
    ''' Asks for a target .xlsx path, prefilled with strExportFileName, and writes the workbook to
    ''' it in Excel 2007 format. Cancelling the dialog saves nothing and shows no message; a write
    ''' error is reported and the method ends.
    ''' </summary>
    Private Sub SaveExport(ByVal dataWorkbook As Infragistics.Documents.Excel.Workbook, ByVal strExportFileName As String)
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Excel files|*.xlsx"
        sfd.DefaultExt = "xlsx"

        With sfd
            dataWorkbook.SetCurrentFormat(Infragistics.Documents.Excel.WorkbookFormat.Excel2007)
            .FileName = strExportFileName

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' The Using block closes the stream even if Save throws.
                    Using stream As IO.Stream = .OpenFile()
                        dataWorkbook.Save(stream)
                        stream.Close()
                    End Using
                    MessageBox.Show("Saved Successfully!", "Information")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            End If
        End With
    End Sub
    ''' <summary>
    ''' Adds a stage row under currRow's first child band and inserts it into the database at once
    ''' with status "Lost" and most values empty. Worked: a job with two stages gets a new row whose
    ''' StageNo is 3, the size of its row collection after adding. m_blnAddNewStage stays True while
    ''' the cells are set, and Finally resets it even when the insert fails.
    ''' </summary>
    Private Sub AddNewStage(ByVal currRow As UltraGridRow)
        Try
            m_blnAddNewStage = True
            Dim guidJobID As Guid = CType(currRow.Cells("JobID").Value, Guid)
            Dim guidJobStageID As Guid = Guid.NewGuid()
            Dim newChild As UltraGridRow = currRow.ChildBands(0).Band.AddNew()
            Dim blnIsActive As Boolean = True
            Dim guidUserID As Guid = g_userInfo.UserID
            Dim dtCreatedDate As Date = Date.Now
            newChild.Cells("JobStatus").Value = "Lost"
            newChild.Cells("JobStageID").Value = guidJobStageID.ToString()
            newChild.Cells("JobID").Value = guidJobID
            newChild.Cells("StageNo").Value = newChild.ParentCollection.Count
            newChild.Cells("IsActive").Value = blnIsActive
            newChild.Cells("CreatedBy").Value = guidUserID
            newChild.Cells("CreatedDate").Value = dtCreatedDate
            ' The database row is written from the same values placed in the grid, so both share
            ' the generated JobStageID and stage number.
            clsDbtbJobStages.Insert(guidJobStageID, guidJobID, CInt(newChild.Cells("StageNo").Value), Nothing, Nothing, Nothing, Nothing, Nothing, "Lost", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, blnIsActive, guidUserID, Nothing, dtCreatedDate, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Information")
        Finally
            m_blnAddNewStage = False
        End Try
    End Sub
    ''' <summary>
    ''' Sums FC sale and margin of all rig stages in a window ending on dtEndWeek. Each stage's
    ''' totals are spread evenly over the working days that clsMethods.GetTotalWorkingDays counts,
    ''' and only the days inside the window are kept. The window is the seven days ending dtEndWeek,
    ''' or starts on 1 January of its year when blnCumulate is True. Stages not matched to a rig
    ''' from GetRigsForExporting are not counted.
    ''' </summary>
    Private Function CalculateFCSaleMargin(ByVal dtEndWeek As Date, ByVal blnCumulate As Boolean) As clsSaleMargin
        Dim itemSaleMargin As New clsSaleMargin
        Dim decFC As Decimal = 0
        Dim decMargin As Decimal = 0
        Dim dtStartWeekTemp As Date = dtEndWeek.AddDays(-6)
        If blnCumulate Then
            dtStartWeekTemp = New Date(dtEndWeek.Year, 1, 1)
        End If
        ' Pushing the end to 23:59:59 keeps stages that finish on dtEndWeek inside the window.
        Dim dtEndWeekTemp As Date = dtEndWeek.AddHours(23).AddMinutes(59).AddSeconds(59)
        Dim nTotalRigs As Integer = 0
        Dim dtRigs As DataTable = clsDbtbRigs.GetRigsForExporting
        nTotalRigs = dtRigs.Rows.Count
        Dim dtJobStages As DataTable = clsDbtbJobStages.GetJobStages(dtStartWeekTemp, dtEndWeekTemp)
        For Each drRig As DataRow In dtRigs.Rows
            Dim guidRigID As Guid = CType(drRig("RigID"), Guid)
            Dim aryJobStages() As DataRow = dtJobStages.Select("RigID='" & guidRigID.ToString() & "'")
            For Each drJobStage As DataRow In aryJobStages
                Dim strJobNumber As String = drJobStage("JobCode") & ""
                Dim strTenderNumber As String = drJobStage("TenderNumber") & ""
                Dim strJobName As String = drJobStage("JobName") & ""
                Dim strJobLocationName As String = drJobStage("LocationName") & ""
                Dim nProbability As Integer = CInt(drJobStage("Probability"))
                Dim nManpower As Integer = CInt(drJobStage("Manpower"))
                Dim dtStartDate As Date = CDate(drJobStage("StartDate"))
                Dim dtFinishDate As Date = CDate(drJobStage("FinishDate"))
                Dim decFCSale As Decimal = clsMethods.ConvertToDecimal(drJobStage("FCSale"))
                Dim decFCMargin As Decimal = clsMethods.ConvertToDecimal(drJobStage("FCMargin"))
                Dim nTotalWorkingDays As Integer = clsMethods.GetTotalWorkingDays(dtStartDate, dtFinishDate)
                ' Stages with no working days are skipped, which also keeps the divisions below
                ' from dividing by zero.
                If nTotalWorkingDays > 0 Then
                    Dim decFCSalePerDay As Decimal = decFCSale / nTotalWorkingDays
                    ' Rounded to three decimals by formatting with N3 and parsing back, both in
                    ' the current culture.
                    decFCSalePerDay = Decimal.Parse(decFCSalePerDay.ToString("N3"))
                    Dim decFCMarginPerDay As Decimal = decFCMargin / nTotalWorkingDays
                    decFCMarginPerDay = Decimal.Parse(decFCMarginPerDay.ToString("N3"))
                    'Calculate FC Sale and Margin within the week range
                    Dim dtStartDateTemp As Date = dtStartDate
                    Dim dtFinishDateTemp As Date = dtFinishDate
                    ' A stage starting before the window is clamped to its start, one finishing
                    ' after it to its end. Worked: an FC sale of 10,000 over 20 working days gives
                    ' 500 per day; with 5 of those days inside the window it adds 2,500.
                    Dim spanStart As TimeSpan = dtStartDate - dtStartWeekTemp
                    If spanStart.TotalDays <= 0 Then
                        dtStartDateTemp = dtStartWeekTemp
                    End If
                    Dim spanEnd As TimeSpan = dtFinishDate - dtEndWeekTemp
                    If spanEnd.TotalDays >= 0 Then
                        dtFinishDateTemp = dtEndWeekTemp
                    End If
                    Dim nNumOfDays As Integer = clsMethods.GetTotalWorkingDays(dtStartDateTemp, dtFinishDateTemp)
                    If nNumOfDays > 0 Then
                        decFC += decFCSalePerDay * nNumOfDays
                        decMargin += decFCMarginPerDay * nNumOfDays
                    End If
                End If
            Next
        Next
        itemSaleMargin.FCSale = decFC
        itemSaleMargin.FCMargin = decMargin
        Return itemSaleMargin
    End Function
    ''' <summary>
    ''' Dispatches the explorer bar items by their key; any exception is reported in a message box.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Select Case e.Item.Key
                Case "New Job"
                    ' A new job needs the bands of the bound DataSet, which exist only after a
                    ' search.
                    If gridView.DataSource Is Nothing Then
                        MessageBox.Show("Please search the job first", "Warning")
                    Else
                        ' The job row gets a fresh JobID and placeholder texts in the grid.
                        ' AddNewStage inserts its first stage into the database right away, while
                        ' the job itself is written only when AfterRowUpdate saves the jobs table.
                        Dim currRow As UltraGridRow = gridView.DisplayLayout.Bands(0).AddNew()
                        currRow.Cells("JobID").Value = Guid.NewGuid()
                        currRow.Cells("IsActive").Value = True
                        currRow.Cells("Tender Number").Value = "Enter Tender Number"
                        currRow.Cells("Job Number").Value = "Enter Job Number"
                        currRow.Cells("Admin Lock").Value = False
                        currRow.Cells("IsActive").Value = True
                        currRow.Cells("CreatedBy").Value = g_userInfo.UserID
                        currRow.Cells("CreatedDate").Value = Date.Now
                        AddNewStage(currRow)
                    End If
                Case "Delete Job"

                Case "Export Excel"
                    Dim dtCurrentDate As Date = Date.Now
                    ' Two days after the Friday returned here, which is the Sunday ending the week
                    ' to export when a Friday is returned.
                    Dim dtFrom As Date = clsMethods.GetPreviousWeekDayDate(dtCurrentDate.Date, DayOfWeek.Friday)
                    dtFrom = dtFrom.AddDays(2)
                    Dim nWeekOfYearIndex As Integer = clsMethods.GetISOWeekOfYear(dtFrom)
                    ' The name is the zero-padded week number followed by "-WE " and the
                    ' week-ending date, such as "07-WE " and the date in dd-MMM-yyyy form.
                    Dim strExportFileName As String = String.Format("{0:00}", nWeekOfYearIndex) & "-WE " & dtFrom.ToString("dd-MMM-yyyy")
                    ExportToExcel(dtFrom, strExportFileName)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads both tables and rebinds the grid; the form's Load handler also calls it with
    ''' whatever filter text and checkbox state exist then.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim jobName As String = txtJobName.Text.Trim()
            Dim startDate As Date
            Dim endDate As Date

            ' When unchecked, both dates keep their default value, which GetJobStages treats as no
            ' date filter.
            If chkStartDate.Checked Then
                ' Going through the short date string drops the time of day; the end is moved to
                ' 23:59:59 so the whole end day is included.
                startDate = Date.Parse(dtpStartDate.Value.ToShortDateString())
                endDate = Date.Parse(dtpEndDate.Value.ToShortDateString())
                endDate = endDate.AddHours(23).AddMinutes(59).AddSeconds(59)
            End If
            m_dtJobs = GetJobs(jobName)
            m_dtJobStages = GetJobStages(startDate, endDate)
            Dim ds As New DataSet
            ' Table order fixes the band order: jobs become band 0 and stages band 1, which every
            ' handler using Bands(0) and Bands(1) relies on.
            ds.Tables.Add(m_dtJobs)
            ds.Tables.Add(m_dtJobStages)
            ' The band 0 SUM formulas in gridView_InitializeLayout refer to this relation by name.
            ' False skips creating constraints, so stages whose job is not in the jobs table, such
            ' as when the name filter leaves it out, raise no error.
            ds.Relations.Add("ParentChildJobStage", m_dtJobs.Columns("JobID"), m_dtJobStages.Columns("JobID"), False)
            gridView.DataSource = ds
            gridView.DisplayLayout.Bands(0).Override.HeaderAppearance.BackColor = Color.LightGreen
            gridView.DisplayLayout.Bands(0).Override.HeaderAppearance.BackGradientStyle = GradientStyle.None
            gridView.DisplayLayout.Bands(0).Columns("JobID").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("CreatedBy").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("ModifiedBy").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("CreatedDate").Hidden = True
            gridView.DisplayLayout.Bands(0).Columns("ModifiedDate").Hidden = True
            ' Rows cannot be removed with the grid's own delete; the context menu handlers do
            ' that.
            gridView.DisplayLayout.Bands(0).Override.AllowDelete = DefaultableBoolean.False

            gridView.DisplayLayout.Bands(1).Override.HeaderAppearance.BackColor = Color.LightBlue
            gridView.DisplayLayout.Bands(1).Override.HeaderAppearance.BackGradientStyle = GradientStyle.None
            gridView.DisplayLayout.Bands(1).Columns("JobStageID").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("JobID").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("IsActive").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("CreatedBy").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("ModifiedBy").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("CreatedDate").Hidden = True
            gridView.DisplayLayout.Bands(1).Columns("ModifiedDate").Hidden = True
            gridView.DisplayLayout.Bands(1).Override.AllowDelete = DefaultableBoolean.False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both bands and tells them apart by the caption of the first cell, which is JobStageID
    ''' for stages and JobID for jobs given the column order of the two queries.
    ''' </summary>
    Private Sub gridView_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles gridView.AfterCellUpdate
        Dim currRow As UltraGridRow = e.Cell.Row
        Dim keyCell As UltraGridCell = currRow.Cells(0)
        Dim strCaption As String = e.Cell.Column.Header.Caption
        Dim guidJobStageID As Guid
        Dim colParams As List(Of SqlParameter)
        Dim strDBFieldName As String
        ' Skipped while a new stage row is filled in code, because that row is inserted as a
        ' whole.
        If Not m_blnAddNewStage Then
            If keyCell.Column.Header.Caption = "JobStageID" Then
                guidJobStageID = CType(currRow.Cells("JobStageID").Value, Guid)
                strDBFieldName = currRow.Cells("JobStatus").Value
                colParams = New List(Of SqlParameter)
                ' The Plant No cell holds the rig ID chosen from cboRigs, whose value member is
                ' RigID, so it goes to the RigID field instead of a field named after the column
                ' key.
                If strCaption = "Plant No" Then
                    colParams.Add(New SqlParameter("@RigID", e.Cell.Value))
                Else
                    ' Other columns are sent under a parameter named after the grid column key, so
                    ' the key must match the database column.
                    colParams.Add(New SqlParameter("@" & e.Cell.Column.Key.ToString(), e.Cell.Value))
                End If
                ' These columns are worked out by grid formulas, so changes to them are not
                ' written back.
                If strCaption <> "Status" And strCaption <> "Budget%" And strCaption <> "FC%" Then
                    Try
                        clsDbtbJobStages.Update(guidJobStageID, colParams.ToArray())
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error")
                    End Try
                End If
            End If
        End If
        ' For jobs the change is only recorded here and saved in AfterRowUpdate. Changes to the
        ' rolled-up date, status and money columns clear the flag, since those come from the
        ' stages.
        If keyCell.Column.Header.Caption = "JobID" Then
            m_blnDoUpdateJob = True
            If strCaption = "Start" Or strCaption = "Finish" Or strCaption = "Status" Or strCaption = "Budget Sale" Or strCaption = "Budget Margin" Or strCaption = "Budget%" Or strCaption = "FC Sale" Or strCaption = "FC Margin" Or strCaption = "FC%" Then
                m_blnDoUpdateJob = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the jobs table through m_daJobs when a job row is committed and the last changed cell
    ''' was one the user edits.
    ''' </summary>
    Private Sub gridView_AfterRowUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles gridView.AfterRowUpdate
        Try
            Dim currRow As UltraGridRow = e.Row
            Dim keyCell As UltraGridCell = currRow.Cells(0)
            Dim strCaption As String = e.Row.Cells(0).Column.Header.Caption
            If keyCell.Column.Header.Caption = "JobID" And m_blnDoUpdateJob Then
                ' The builder attaches itself to the adapter so Update below has commands;
                ' GetUpdateCommand makes it generate them now.
                Dim cmdBuilder As New SqlCommandBuilder(m_daJobs)
                Dim updCmd As SqlCommand = cmdBuilder.GetUpdateCommand()
                ' Commits pending grid edits into the DataTable before the adapter reads its
                ' changes.
                gridView.UpdateData()
                m_daJobs.AcceptChangesDuringFill = True
                m_daJobs.AcceptChangesDuringUpdate = True
                m_daJobs.Update(m_dtJobs)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Sets up formula compatibility, error highlighting and the dropdown sources that
    ''' gridView_InitializeLayout attaches to grid columns, then runs a first search with the
    ''' current filter.
    ''' </summary>
    Private Sub frmJobsView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Makes the calc engine evaluate the grid's Formula columns with Excel-compatible
        ' functions and values.
        UltraCalcValue.UseExcelFunctionCompatibility = True
        UltraCalcValue.UseExcelValueCompatibility = True
        Infragistics.Win.UltraWinCalcManager.UltraCalcManager.UseExcelFormulaCompatibility = True

        gridView.DisplayLayout.Override.SupportDataErrorInfo = SupportDataErrorInfo.RowsAndCells
        gridView.DisplayLayout.Override.DataErrorCellAppearance.BackColor = Color.Red
        gridView.DisplayLayout.Override.DataErrorRowSelectorAppearance.BackColor = Color.Red
        gridView.DisplayLayout.Override.DataErrorRowAppearance.BackColor = Color.LightYellow
        gridView.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.Select
        'Covert Rigs
        Dim dtRigs As DataTable = clsDbtbRigs.GetRigs()
        cboRigs.DataSource = dtRigs
        cboRigs.ValueMember = "RigID"
        cboRigs.DisplayMember = "RigName"
        cboRigs.DisplayLayout.Bands(0).Columns("RigID").Hidden = True
        'Covert Job Status
        Dim colStatus As List(Of String) = New List(Of String)
        colStatus.Add("Tender")
        colStatus.Add("Lost")
        colStatus.Add("Won")
        colStatus.Add("In Progress")
        colStatus.Add("Completed")
        cboJobStatus.DataSource = colStatus
        'Covert Locations
        Dim dtLocations As DataTable = clsDbtbLocations.GetLocation
        cboLocation.DataSource = dtLocations
        ' Value and display are both the address text, so the grid cell stores the text itself.
        cboLocation.ValueMember = "StreetAddress2"
        cboLocation.DisplayMember = "StreetAddress2"
        cboLocation.DropDownWidth = 400
        cboLocation.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
        cboLocation.DisplayLayout.Bands(0).Columns("LocationName").Hidden = True
        cboLocation.DisplayLayout.Bands(0).Columns("LocationID").Hidden = True
        'Covert States
        Dim dtStates As DataTable = clsDbtbStates.GetDataTableSort("StateName ASC")
        cboState.DataSource = dtStates
        cboState.ValueMember = "StateName"
        cboState.DisplayMember = "StateName"
        cboState.DisplayLayout.Bands(0).Columns("StateID").Hidden = True
        cboState.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True
        'Covert Regions
        Dim dtRegions As DataTable = clsDbtbRegions.GetDataTableSort("RegionName ASC")
        cboRegion.DataSource = dtRegions
        cboRegion.ValueMember = "RegionName"
        cboRegion.DisplayMember = "RegionName"
        cboRegion.DisplayLayout.Bands(0).Columns("RegionID").Hidden = True
        cboRegion.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True

        'Covert ProductTypes
        Dim dtProductTypes As DataTable = clsDbtbProductTypes.GetDataTableSort("ProductTypeName ASC")
        cboProductType.DataSource = dtProductTypes
        cboProductType.ValueMember = "ProductTypeName"
        cboProductType.DisplayMember = "ProductTypeName"
        cboProductType.DisplayLayout.Bands(0).Columns("ProductTypeID").Hidden = True
        cboProductType.DisplayLayout.Bands(0).Columns("IsActive").Hidden = True

        ' The Formula columns set in gridView_InitializeLayout need a calc manager; it is attached
        ' before the first search so the first bind already has one.
        gridView.CalcManager = UltraCalcManager1
        btnSearch_Click(Nothing, Nothing)
    End Sub
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ' MyBase.OnLoad raises Load first, so frmJobsView_Load has bound cboProductType's data
        ' before the checkbox column is added below.
        MyBase.OnLoad(e)
        ' ----------------------------
        ' Setting the multi-select property of the Combo.
        ' ----------------------------
        Me.cboProductType.CheckedListSettings.CheckStateMember = "Selected"

        ' ----------------------------
        ' Add a CheckBox column to the Bands[0].Columns
        ' collection of the CheckedListSettings.ListSource.
        ' Note: The collection is the same collection as the
        ' Combo’s grid’s.
        ' Setting the DataType to Boolean to force the Editor setting
        ' to the type CheckEditor.
        ' ----------------------------
        Dim selectedColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = Me.cboProductType.DisplayLayout.Bands(0).Columns.Add("Selected")
        selectedColumn.DataType = GetType(Boolean)

        selectedColumn.Header.VisiblePosition = 0

        ' ----------------------------
        ' Setting this Column to be a CheckEditor.
        ' ----------------------------
        Dim check As New Infragistics.Win.CheckEditor()
        check.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter

        selectedColumn.Editor = check
        selectedColumn.Header.VisiblePosition = 0

        ' ----------------------------
        ' Set EditorValueSource to Checked items.
        ' ----------------------------
        Me.cboProductType.CheckedListSettings.EditorValueSource = EditorWithComboValueSource.CheckedItems

        ' ----------------------------
        ' Set ItemCheckArea to CheckBox.
        ' ----------------------------
        Me.cboProductType.CheckedListSettings.ItemCheckArea = ItemCheckArea.CheckBox

        ' ----------------------------
        ' Set ListSeparator.
        ' ----------------------------      
        Me.cboProductType.CheckedListSettings.ListSeparator = ", "
    End Sub
    'End Setting Multi-select

    Private Sub gridView_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridView.InitializeLayout
        ' Runs when the grid binds; attaches dropdowns, formats, masks and formulas to both bands.
        Dim currLayout As UltraGridLayout = e.Layout
        currLayout.RowSelectorImages.DataChangedImage = Nothing
        ' Region, State and Site Address 2 are limited to dropdown choices, and the stored value
        ' is the name text set as ValueMember at load.
        currLayout.Bands(0).Columns("Region").ValueList = cboRegion
        currLayout.Bands(0).Columns("Region").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        currLayout.Bands(0).Columns("State").ValueList = cboState
        currLayout.Bands(0).Columns("State").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        currLayout.Bands(0).Columns("Site Address 2").ValueList = cboLocation
        currLayout.Bands(0).Columns("Site Address 2").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        ' ProductType is edited through the multi-select combo, so its cell holds the checked
        ' names joined with ", ".
        currLayout.Bands(0).Columns("ProductType").EditorComponent = cboProductType

        currLayout.Bands(0).Columns("Job Name").MaxLength = 20

        currLayout.Bands(0).Columns("StartDate").Header.Caption = "Start"
        currLayout.Bands(0).Columns("StartDate").Format = "dd-MMM-yyyy"
        ' Job Start and Finish are filled from the stages in gridView_InitializeRow, so editing
        ' them is disabled.
        currLayout.Bands(0).Columns("StartDate").CellActivation = Activation.Disabled

        currLayout.Bands(0).Columns("FinishDate").Header.Caption = "Finish"
        currLayout.Bands(0).Columns("FinishDate").Format = "dd-MMM-yyyy"
        currLayout.Bands(0).Columns("FinishDate").CellActivation = Activation.Disabled


        currLayout.Bands(0).Columns("BudgetSale").MinWidth = 100
        currLayout.Bands(0).Columns("BudgetSale").Header.Caption = "Budget Sale"
        currLayout.Bands(0).Columns("BudgetSale").Format = "$#,###0"
        currLayout.Bands(0).Columns("BudgetSale").MaskInput = "$nnn,nnn,nnn"
        ' Sums the child values over the relation named in btnSearch_Click.
        currLayout.Bands(0).Columns("BudgetSale").Formula = "SUM([ParentChildJobStage/BudgetSale])"

        currLayout.Bands(0).Columns("BudgetMargin").MinWidth = 100
        currLayout.Bands(0).Columns("BudgetMargin").Header.Caption = "Budget Margin"
        currLayout.Bands(0).Columns("BudgetMargin").Format = "$#,###0"
        currLayout.Bands(0).Columns("BudgetMargin").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(0).Columns("BudgetMargin").Formula = "SUM([ParentChildJobStage/BudgetMargin])"

        currLayout.Bands(0).Columns("FCSale").MinWidth = 100
        currLayout.Bands(0).Columns("FCSale").Header.Caption = "FC Sale"
        currLayout.Bands(0).Columns("FCSale").Format = "$#,###0"
        currLayout.Bands(0).Columns("FCSale").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(0).Columns("FCSale").Formula = "SUM([ParentChildJobStage/FCSale])"

        currLayout.Bands(0).Columns("FCMargin").MinWidth = 100
        currLayout.Bands(0).Columns("FCMargin").Header.Caption = "FC Margin"
        currLayout.Bands(0).Columns("FCMargin").Format = "$#,###0"
        currLayout.Bands(0).Columns("FCMargin").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(0).Columns("FCMargin").Formula = "SUM([ParentChildJobStage/FCMargin])"

        currLayout.Bands(0).Columns("BudgetPercent").MinWidth = 100
        currLayout.Bands(0).Columns("BudgetPercent").Header.Caption = "Budget%"
        currLayout.Bands(0).Columns("BudgetPercent").Format = "#,###0.0'%'"
        ' Guarded against an empty or zero sale: a margin of 25,000 on a sale of 100,000 gives 25,
        ' shown as 25.0%.
        currLayout.Bands(0).Columns("BudgetPercent").Formula = "IF([BudgetSale]<>'', IF([BudgetSale]<>0, [BudgetMargin] / [BudgetSale] * 100, 0), 0)"

        currLayout.Bands(0).Columns("FCPercent").MinWidth = 100
        currLayout.Bands(0).Columns("FCPercent").Header.Caption = "FC%"
        currLayout.Bands(0).Columns("FCPercent").Format = "#,###0.0'%'"
        currLayout.Bands(0).Columns("FCPercent").Formula = "IF([FCSale]<>'', IF([FCSale]<>0, [FCMargin] / [FCSale] * 100, 0), 0)"

        'Child Band
        currLayout.Bands(1).Columns("StageNo").Header.Caption = "Stage"
        currLayout.Bands(1).Columns("StageNo").MaskInput = "nnn"
        currLayout.Bands(1).Columns("StageNo").MinValue = 0
        currLayout.Bands(1).Columns("StageNo").MaxValue = 100

        currLayout.Bands(1).Columns("RigName").Header.Caption = "Plant No"

        currLayout.Bands(1).Columns("StartDate").Header.Caption = "Start"
        currLayout.Bands(1).Columns("StartDate").Format = "dd-MMM-yyyy"

        currLayout.Bands(1).Columns("FinishDate").Header.Caption = "Finish"
        currLayout.Bands(1).Columns("FinishDate").Format = "dd-MMM-yyyy"

        currLayout.Bands(1).Columns("JobStatus").Header.Caption = "Status"

        currLayout.Bands(1).Columns("Probability").MaskInput = "nnn%"
        currLayout.Bands(1).Columns("Probability").Format = "###0'%"
        currLayout.Bands(1).Columns("Probability").MinValue = 0
        currLayout.Bands(1).Columns("Probability").MaxValue = 100

        currLayout.Bands(1).Columns("Manpower").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegative
        currLayout.Bands(1).Columns("Manpower").MaskInput = "nnnn"
        currLayout.Bands(1).Columns("Manpower").MinValue = 0
        currLayout.Bands(1).Columns("Manpower").MaxValue = 1000

        currLayout.Bands(1).Columns("BudgetSale").Header.Caption = "Budget Sale"
        currLayout.Bands(1).Columns("BudgetSale").Format = "$#,###0"
        currLayout.Bands(1).Columns("BudgetSale").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(1).Columns("BudgetMargin").Header.Caption = "Budget Margin"
        currLayout.Bands(1).Columns("BudgetMargin").Format = "$#,###0"
        currLayout.Bands(1).Columns("BudgetMargin").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(1).Columns("FCSale").Header.Caption = "FC Sale"
        currLayout.Bands(1).Columns("FCSale").Format = "$#,###0"
        currLayout.Bands(1).Columns("FCSale").MaskInput = "$nnn,nnn,nnn"
        currLayout.Bands(1).Columns("FCMargin").Header.Caption = "FC Margin"
        currLayout.Bands(1).Columns("FCMargin").Format = "$#,###0"
        currLayout.Bands(1).Columns("FCMargin").MaskInput = "$nnn,nnn,nnn"

        currLayout.Bands(1).Columns("BudgetPercent").Header.Caption = "Budget%"
        currLayout.Bands(1).Columns("BudgetPercent").Format = "#,###0.0'%'"
        currLayout.Bands(1).Columns("BudgetPercent").Formula = "IF([BudgetSale]<>'', IF([BudgetSale]<> 0, [BudgetMargin] / [BudgetSale] * 100, 0), 0)"
        currLayout.Bands(1).Columns("FCPercent").Header.Caption = "FC%"
        currLayout.Bands(1).Columns("FCPercent").Format = "#,###0.0'%'"
        currLayout.Bands(1).Columns("FCPercent").Formula = "IF([FCSale]<>'', IF([FCSale]<> 0 , [FCMargin] / [FCSale] * 100, 0) , 0)"

        currLayout.Bands(1).Columns("JobStatus").ValueList = cboJobStatus
        currLayout.Bands(1).Columns("JobStatus").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ' Status follows probability and dates: 0 gives Lost, below 100 Tender, a start after
        ' today Won, a finish on or after today In Progress, anything else Completed. Today's date
        ' is built into the formula as a constant when the layout is made, so it stays fixed until
        ' the next bind.
        currLayout.Bands(1).Columns("JobStatus").Formula = "IF([Probability]=0,'Lost', IF([Probability]<100, 'Tender', IF([StartDate]>Date(" & Now.Year & "," & Now.Month & "," & Now.Day & "), 'Won', IF([FinishDate]>=Date(" & Now.Year & "," & Now.Month & "," & Now.Day & "), 'In Progress', 'Completed')))) "
        currLayout.Bands(1).Columns("RigName").ValueList = cboRigs
        currLayout.Bands(1).Columns("RigName").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

        ' Every column gets a minimum width of 100 before auto-sizing to the visible rows.
        For Each currColumn As UltraGridColumn In currLayout.Bands(0).Columns
            currColumn.MinWidth() = 100
        Next
        For Each currColumn As UltraGridColumn In currLayout.Bands(1).Columns
            currColumn.MinWidth() = 100
        Next
        gridView.DisplayLayout.PerformAutoResizeColumns(False, PerformAutoSizeType.VisibleRows)

    End Sub
    ''' <summary>
    ''' Limits the Site Address 2 dropdown to locations in the row's State before the cell is
    ''' edited; clearing first keeps the previous row's filter from staying in place.
    ''' </summary>
    Private Sub gridView_BeforeCellActivate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles gridView.BeforeCellActivate
        If e.Cell.Column.Key = "Site Address 2" Then
            Dim currBand As UltraGridBand = cboLocation.DisplayLayout.Bands(0)
            currBand.ColumnFilters.ClearAllFilters()
            currBand.ColumnFilters("State").FilterConditions.Add(FilterComparisionOperator.Equals, e.Cell.Row.Cells("State").Value)
        End If
    End Sub
    ''' <summary>
    ''' For job rows, sets editability from admin rights and Admin Lock. For stage rows, colours the
    ''' status, copies budget into empty FC cells, and rolls the distinct statuses and the date span
    ''' up into the parent job.
    ''' </summary>
    Private Sub gridView_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles gridView.InitializeRow
        Dim keyCell As UltraGridCell = e.Row.Cells(0)
        Dim currRow As UltraGridRow = e.Row
        Dim blnIsAdminLock As Boolean = False
        If keyCell.Column.Header.Caption = "JobID" Then
            blnIsAdminLock = True
            Dim cellAdminLock As UltraGridCell = currRow.Cells("Admin Lock")
            Dim nBudgetMargin As Decimal = 0
            Dim nBudgetSale As Decimal = 0
            Dim nFcMargin As Decimal = 0
            Dim nFcSale As Decimal = 0
            ' Activation is only set inside this loop, so a job without stages keeps its default.
            ' Admins can always edit; other users are locked out of a locked job, and otherwise
            ' can edit everything except the Admin Lock cell.
            For Each childRow As UltraGridRow In currRow.ChildBands(0).Rows()
                Dim strBudgetSale As String = childRow.Cells("BudgetSale").Value.ToString()
                Dim strBudgetMargin As String = childRow.Cells("BudgetMargin").Value.ToString()
                Dim strFcSale As String = childRow.Cells("FCSale").Value.ToString()
                Dim strFcMargin As String = childRow.Cells("FCMargin").Value.ToString()
                If g_blnIsAdmin Then
                    childRow.Activation = Activation.AllowEdit
                    currRow.Activation = Activation.AllowEdit
                ElseIf cellAdminLock.Value = True Then
                    childRow.Activation = Activation.Disabled
                    currRow.Activation = Activation.Disabled
                Else
                    childRow.Activation = Activation.AllowEdit
                    currRow.Activation = Activation.AllowEdit
                    cellAdminLock.Activation = Activation.Disabled
                End If

            Next
        End If

        If keyCell.Column.Header.Caption = "JobStageID" Then
            ' Skips a row whose key is still DBNull.
            If Not IsDBNull(keyCell.Value) Then
                blnIsAdminLock = False
                Dim cts As UltraGridCell = currRow.Cells("JobStatus")
                Dim strCurrentStatus As String = cts.Value.ToString() & ""
                Dim strBudgetSale As String = currRow.Cells("BudgetSale").Value.ToString()
                Dim strBudgetMargin As String = currRow.Cells("BudgetMargin").Value.ToString()
                Dim strFcSale As String = currRow.Cells("FCSale").Value.ToString()
                Dim strFcMargin As String = currRow.Cells("FCMargin").Value.ToString()
                Dim strStartDate As String = currRow.ParentRow.Cells("StartDate").Value.ToString()
                Dim strFinishDate As String = currRow.ParentRow.Cells("FinishDate").Value.ToString()
                Select Case strCurrentStatus
                    Case "Tender"
                        cts.Appearance.BackColor = Color.Gray
                    Case "Lost"
                        cts.Appearance.BackColor = Color.Red
                    Case "Won"
                        cts.Appearance.BackColor = Color.Yellow
                    Case "In Progress"
                        cts.Appearance.BackColor = Color.Green
                    Case "Completed"
                        cts.Appearance.BackColor = Color.White
                    Case Else
                        cts.Appearance.BackColor = Color.White
                End Select
                ' Distinct statuses in stage order, joined by commas: stages Won, Won, Lost give
                ' "Won,Lost". A status is left out if its text already occurs anywhere in the
                ' joined string.
                Dim strAllStatus As String = ""
                For Each childRow As UltraGridRow In currRow.ParentRow.ChildBands(0).Rows()
                    Dim strStatus As String = childRow.Cells("JobStatus").Value.ToString() & ""
                    If Not strAllStatus.Contains(strStatus) Then
                        If strAllStatus.Trim.Length = 0 Then
                            strAllStatus += strStatus
                        Else
                            strAllStatus += "," + strStatus
                        End If
                    End If
                Next
                Try
                    ' Any error writing the parent cell is ignored.
                    currRow.ParentRow.Cells("Status").Value = strAllStatus
                Catch ex As Exception
                End Try

                ' An empty FC value is filled from the budget, matching the fallback GetJobStages
                ' applies in the query.
                If strBudgetSale.Trim.Length > 0 And strFcSale.Length = 0 Then
                    currRow.Cells("FCSale").Value = strBudgetSale
                End If

                If strBudgetMargin.Trim.Length > 0 And strFcMargin.Length = 0 Then
                    currRow.Cells("FCMargin").Value = strBudgetMargin
                End If

                Try
                    ' The job's Start and Finish become the earliest stage start and the latest
                    ' stage finish; any exception leaves them as they were.
                    Dim dtStartDate As Date = CDate(currRow.ParentRow.ChildBands(0).Rows.Min(Function(o As UltraGridRow) o.Cells("StartDate").Value))
                    Dim dtFinishDate As Date = CDate(currRow.ParentRow.ChildBands(0).Rows.Max(Function(o As UltraGridRow) o.Cells("FinishDate").Value))
                    currRow.ParentRow.Cells("StartDate").Value = dtStartDate.ToString("dd-MMM-yyyy")
                    currRow.ParentRow.Cells("FinishDate").Value = dtFinishDate.ToString("dd-MMM-yyyy")
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' On a right click, hit-tests the grid, selects and activates the row under the pointer, and
    ''' shows the job or stage menu by band index; clicks away from a row do nothing.
    ''' </summary>
    Private Sub gridView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridView.MouseUp
        Dim contentMenu As ContextMenuStrip = New ContextMenuStrip
        Dim contentMenuJobStage As ContextMenuStrip = New ContextMenuStrip
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim point As New Point(e.X, e.Y)
            Dim uie As Infragistics.Win.UIElement = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.UIElement.ElementFromPoint(point)
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell = CType(uie.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridCell)), Infragistics.Win.UltraWinGrid.UltraGridCell)
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(uie.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
            If Not row Is Nothing Then
                row.Selected = True
                row.Activated = True
                If row.Band.Index = 0 Then
                    contextMenuJob.Show(Me.gridView, point)
                ElseIf row.Band.Index = 1 Then
                    contextMenuJobStage.Show(Me.gridView, point)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Captions for the rig dropdown used by the stage Plant No column.
    ''' </summary>
    Private Sub cboRigs_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboRigs.InitializeLayout
        e.Layout.Bands(0).Columns("RigName").Header.Caption = "Plant No"
        e.Layout.Bands(0).Columns("RigModel").Header.Caption = "Model"
        e.Layout.Bands(0).Columns("Address2").Header.Caption = "Yard"
        e.Layout.Bands(0).Columns("ResourceID").Header.Caption = "Legacy ID"
    End Sub
    Private Sub cboProductType_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        e.Layout.Bands(0).Columns("ProductTypeName").Header.Caption = "ProductType"
    End Sub
    Private Sub cboLocation_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboLocation.InitializeLayout
        e.Layout.Bands(0).Columns("StreetAddress2").Header.Caption = "Site Address"
    End Sub
    ''' <summary>
    ''' The date pickers are usable only while the filter checkbox is on, matching how
    ''' btnSearch_Click reads them.
    ''' </summary>
    Private Sub chkStartDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartDate.CheckedChanged
        dtpStartDate.Enabled = chkStartDate.Checked
        dtpEndDate.Enabled = chkStartDate.Checked
    End Sub

    Private Sub AddStageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddStageToolStripMenuItem.Click
        ' Adds the stage under the active row's first child band, so a job row should be active.
        AddNewStage(gridView.ActiveRow)
    End Sub
    ''' <summary>
    ''' Soft delete: marks the job inactive with the modifying user and time, hides the row and
    ''' saves through m_daJobs. GetJobs returns only active jobs, so it is absent from later
    ''' searches; its stages are left as they are.
    ''' </summary>
    Private Sub DeleteJobToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteJobToolStripMenuItem.Click
        Try
            Dim doDeleteJob As DialogResult = MessageBox.Show("Are you sure you want to delete this record?", "Confirm...", MessageBoxButtons.YesNo)
            If doDeleteJob = Windows.Forms.DialogResult.Yes Then
                Dim cmdBuilder As New SqlCommandBuilder(m_daJobs)
                Dim updCmd As SqlCommand = cmdBuilder.GetUpdateCommand()
                gridView.ActiveRow.Cells("ModifiedDate").Value = Date.Now
                gridView.ActiveRow.Cells("ModifiedBy").Value = g_userInfo.UserID
                gridView.ActiveRow.Cells("IsActive").Value = False
                gridView.ActiveRow.Hidden = True
                gridView.UpdateData()
                m_daJobs.Update(m_dtJobs)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Works like AddNewStage, but adds the row to the active row's own band, so with a stage row
    ''' active the new stage sits beside it.
    ''' </summary>
    Private Sub AddNewStageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewStageToolStripMenuItem.Click
        Try
            m_blnAddNewStage = True
            Dim guidJobID As Guid = CType(gridView.ActiveRow.Cells("JobID").Value, Guid)
            Dim guidJobStageID As Guid = Guid.NewGuid()
            Dim newChild As UltraGridRow = gridView.ActiveRow.Band.AddNew()
            Dim blnIsActive As Boolean = True
            Dim guidUserID As Guid = g_userInfo.UserID
            Dim dtCreatedDate As Date = Date.Now
            newChild.Cells("JobStageID").Value = guidJobStageID.ToString()
            newChild.Cells("JobID").Value = guidJobID
            newChild.Cells("StageNo").Value = newChild.ParentCollection.Count
            newChild.Cells("JobStatus").Value = "Lost"
            newChild.Cells("IsActive").Value = blnIsActive
            newChild.Cells("CreatedBy").Value = guidUserID
            newChild.Cells("CreatedDate").Value = dtCreatedDate
            clsDbtbJobStages.Insert(guidJobStageID, guidJobID, CInt(newChild.Cells("StageNo").Value), Nothing, Nothing, Nothing, Nothing, Nothing, "Lost", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, blnIsActive, guidUserID, Nothing, dtCreatedDate, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            m_blnAddNewStage = False
        End Try
    End Sub
    ''' <summary>
    ''' Deletes from the database first, so if that throws the grid row stays; Delete(False) then
    ''' removes the row without the grid's own confirmation prompt.
    ''' </summary>
    Private Sub DeleteStageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteStageToolStripMenuItem.Click
        Try
            Dim doDeleteJob As DialogResult = MessageBox.Show("Are you sure you want to delete this stage?", "Deleting State", MessageBoxButtons.YesNo)
            If doDeleteJob = Windows.Forms.DialogResult.Yes Then
                Dim guidJobStageID As Guid = CType(gridView.ActiveRow.Cells("JobStageID").Value, Guid)
                clsDbtbJobStages.Delete(guidJobStageID)
                gridView.ActiveRow.Delete(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Information")
        End Try
    End Sub

    ''' <summary>
    ''' The multi-select combo's value is the list of checked items; the text and value of each are
    ''' written to the console.
    ''' </summary>
    Private Sub cboProductType1_ValueChanged_1(sender As Object, e As EventArgs) Handles cboProductType.ValueChanged
        Dim l As IList = Nothing
        Dim v As IValueList = Nothing
        l = CType(cboProductType.Value, IList)
        v = cboProductType

        If l IsNot Nothing Then
            Dim index As Integer = -1
            Dim text As String

            For Each o As Object In l
                text = v.GetText(o, index)
                System.Console.WriteLine(String.Format("Text = '{0}', Value = '{1}'", text, o))
            Next o
        End If
    End Sub
End Class
