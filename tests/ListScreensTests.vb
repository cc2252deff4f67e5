' Drives the list forms end to end through their own controls, with the admin flags set for each
' test by the constructor. A test first writes rows straight into SQL Server through Execute. It
' opens the form with OpenScreen so the Load handler fills the grid, then acts through the
' explorer bar buttons (ClickItem) and the grid's displayed DataGridView (ShownTable,
' TypeIntoCell). Finally it reads the database back through Scalar or ValueOf. Names carry a
' random Guid fragment so each test matches only the rows it added, even when other tests share
' the table.
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The list screens (job statuses, locations, product types, regions, states, plant register) as a user
''' runs them against the stand-in SQL Server: each form created and shown as the start shows it, driven
''' through its explorer bar buttons and the grid's cells.
''' </summary>
Public Class ListScreensTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from these flags;
    ''' ViewOnlyUserCanNeitherAddNorEditRigs changes them after this runs.
    ''' </summary>
    Public Sub New()
        UseTestDatabase()
        ' As the start sets them for the seeded Admin user.
        g_blnIsAdmin = True
        g_blnIsViewOnlyUser = False
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Opens its own connection per call, so seeding and checking never share the form's connection
    ''' or transaction state; the Using blocks close it even when the command throws.
    ''' </summary>
    Private Shared Sub Execute(ByVal strSQL As String, ByVal ParamArray aParameters() As SqlParameter)
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aParameters)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query yields no row; callers
    ''' cast the result themselves.
    ''' </summary>
    Private Shared Function Scalar(ByVal strSQL As String, ByVal ParamArray aParameters() As SqlParameter) As Object
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aParameters)
                Return scCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Creates the screen as the start does and shows it, so its Load handler runs.
    ''' </summary>
    Private Shared Function OpenScreen(ByVal typScreen As Type) As Form
        ' The screen type needs a public parameterless constructor. Show rather than ShowDialog
        ' keeps the test in control, and DoEvents lets the queued Load and paint messages run
        ' before the grid is inspected.
        Dim frmScreen As Form = CType(Activator.CreateInstance(typScreen), Form)
        frmScreen.Show()
        Application.DoEvents()
        Return frmScreen
    End Function

    Private Shared Function FindControls(Of T As Control)(ByVal ctlParent As Control) As IEnumerable(Of T)
        ' Depth-first over the control tree, stopping at the first match on each branch, so a T
        ' nested inside another T is not returned.
        Return ctlParent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {CType(c, T)}, FindControls(Of T)(c)))
    End Function

    ''' <summary>
    ''' Clicks the explorer bar's item with that text, as a user does.
    ''' </summary>
    Private Shared Sub ClickItem(ByVal barExplorer As UltraExplorerBar, ByVal strText As String)
        ' Single throws when no button, or more than one, carries that text, so a renamed or
        ' duplicated item fails the test at once rather than clicking the wrong one.
        FindControls(Of Button)(barExplorer).Single(Function(b) b.Text = strText).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The rows the grid shows (band 0): its captions and the text of each row's cells.
    ''' </summary>
    Private Shared Function ShownTable(ByVal grdGrid As UltraGrid) As DataGridView
        ' Takes the first SplitContainer under the grid and the first DataGridView in its Panel1;
        ' the other helpers read and type through that table, not the grid's own API.
        Return FindControls(Of DataGridView)(FindControls(Of SplitContainer)(grdGrid).First().Panel1).First()
    End Function

    Private Shared Function ShownRowIndex(ByVal dgvShown As DataGridView, ByVal strCaption As String, ByVal strText As String) As Integer
        Dim intColumn As Integer = ColumnIndex(dgvShown, strCaption)
        ' Compares FormattedValue, the displayed text, so a postcode of 830 must be looked up as
        ' "0830". Returns the first matching row, or -1 when none matches, which the load test
        ' asserts for the retired row.
        Return Enumerable.Range(0, dgvShown.RowCount).Where(Function(i) CStr(dgvShown(intColumn, i).FormattedValue) = strText).DefaultIfEmpty(-1).First()
    End Function

    Private Shared Function ColumnIndex(ByVal dgvShown As DataGridView, ByVal strCaption As String) As Integer
        ' Matches on header text, so callers pass captions such as "Plant No", not field names;
        ' Single throws on a missing or repeated caption.
        Return dgvShown.Columns.Cast(Of DataGridViewColumn)().Single(Function(c) c.HeaderText = strCaption).Index
    End Function

    ''' <summary>
    ''' Types strText into the shown cell under strCaption of row intRow, as a user does.
    ''' </summary>
    Private Shared Sub TypeIntoCell(ByVal dgvShown As DataGridView, ByVal intRow As Integer, ByVal strCaption As String, ByVal strText As String)
        dgvShown.CurrentCell = dgvShown(ColumnIndex(dgvShown, strCaption), intRow)
        ' BeginEdit returns False on a read-only cell; asserting it here stops the test before
        ' EditingControl, which would then be Nothing, is written to.
        Assert.True(dgvShown.BeginEdit(True), "The cell " & strCaption & " can't be edited.")
        dgvShown.EditingControl.Text = strText
        ' EndEdit commits the typed text into the cell, and DoEvents lets the handlers raised by
        ' that commit finish before the caller checks the DataRow or database.
        dgvShown.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs actAction, answering the save dialog it shows with strFileName as a user types it.
    ''' </summary>
    Private Shared Sub AnswerSaveDialog(ByVal actAction As Action, ByVal strFileName As String)
        ' A Windows Forms Timer ticks on the UI thread; a modal dialog opened inside actAction
        ' pumps messages, so the Tick still runs while actAction is blocked waiting for it.
        Using tmrAnswer As New Timer With {.Interval = 100}
            AddHandler tmrAnswer.Tick,
                Sub()
                    ' ToList takes a copy first because clicking Save closes the dialog, which
                    ' changes Application.OpenForms during the loop.
                    For Each frmDialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        Dim btnSave As Button = FindControls(Of Button)(frmDialog).FirstOrDefault(Function(b) b.Text = "Save")
                        ' Any visible open form with a Save button is treated as the dialog.
                        ' Hidden forms are skipped so an already closed dialog is not answered
                        ' twice on a later tick.
                        If btnSave Is Nothing OrElse Not frmDialog.Visible Then Continue For
                        ' The file name box is found as the first combo box that can be typed
                        ' into.
                        FindControls(Of ComboBox)(frmDialog).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFileName
                        btnSave.PerformClick()
                    Next
                End Sub
            tmrAnswer.Start()
            ' Disposing the timer at the end of Using stops further ticks once actAction returns,
            ' so later dialogs in the same test are not answered.
            actAction()
        End Using
    End Sub

    ''' <summary>
    ''' An active location named strName (with another beside it, so there is a row to move to); returns its ID.
    ''' </summary>
    Private Shared Function AddLocation(ByVal strName As String) As Guid
        Dim guidLocationID As Guid = Guid.NewGuid()
        ' Postcode 800 is the value PostCodePastItsMaskIsNotSaved expects to survive a refused
        ' edit.
        Execute("INSERT INTO [tbLocations] ([LocationID], [LocationName], [State], [PostCode], [IsActive]) VALUES (@ID, @Name, 'NT', 800, 1)",
                New SqlParameter("@ID", guidLocationID), New SqlParameter("@Name", strName))
        ' The extra row lets EditedRowIsSavedAndDeleteRowRetiresIt and
        ' PostCodePastItsMaskIsNotSaved move focus off the named row, and gives
        ' NewRowTypedAndLeftIsSaved a row 0 to leave to; a single-row grid would leave nowhere to
        ' go, so no save would fire.
        Execute("INSERT INTO [tbLocations] ([LocationID], [LocationName], [IsActive]) VALUES (newid(), 'Beside', 1)")
        Return guidLocationID
    End Function

    ''' <summary>
    ''' An active rig named strName; returns its ID.
    ''' </summary>
    Private Shared Function AddRig(ByVal strName As String) As Guid
        ' Torque 250.5 is the value PlantExportWritesTheGridsRowsToAnXlsx reads back from the
        ' exported sheet.
        Dim guidRigID As Guid = Guid.NewGuid()
        Execute("INSERT INTO [tbRigs] ([RigID], [RigName], [Torque], [ResourceRate], [DateInService], [IsActive]) VALUES (@ID, @Name, 250.5, 12500, '2015-03-01', 1)",
                New SqlParameter("@ID", guidRigID), New SqlParameter("@Name", strName))
        Return guidRigID
    End Function

    ''' <summary>
    ''' The value of strColumn in the row of strTable whose strKey is guidID.
    ''' </summary>
    Private Shared Function ValueOf(ByVal strTable As String, ByVal strKey As String, ByVal guidID As Guid, ByVal strColumn As String) As Object
        ' Table, key and column names are placed into the SQL text in brackets, since identifiers
        ' can't be parameters; only the ID is passed as a parameter. A missing row yields Nothing
        ' and a NULL column DBNull.
        Return Scalar(String.Format("SELECT [{0}] FROM [{1}] WHERE [{2}] = @ID", strColumn, strTable, strKey), New SqlParameter("@ID", guidID))
    End Function

#End Region

    ''' <summary>
    ''' Each screen lists its active rows, not the retired one.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmJobStatusView), "tbJobStatus", "JobStatusID", "JobStatusName", "Job Status")>
    <InlineData(GetType(frmLocationView), "tbLocations", "LocationID", "LocationName", "LocationName")>
    <InlineData(GetType(frmProductTypeView), "tbProductTypes", "ProductTypeID", "ProductTypeName", "Product Type")>
    <InlineData(GetType(frmRegionView), "tbRegions", "RegionID", "RegionName", "Region")>
    <InlineData(GetType(frmStateView), "tbStates", "StateID", "StateName", "State")>
    <InlineData(GetType(frmPlantRegisterView), "tbRigs", "RigID", "RigName", "Plant No")>
    Public Sub LoadingListsTheActiveRowsUnderTheirCaptions(ByVal typScreen As Type, ByVal strTable As String, ByVal strIDColumn As String, ByVal strNameColumn As String, ByVal strCaption As String)
        ' Eight hex characters of a new Guid make the names unique per run, so a row with the same
        ' name from another test can't satisfy either assertion.
        Dim strActive As String = "Active " & Guid.NewGuid().ToString().Substring(0, 8)
        Dim strRetired As String = "Retired " & Guid.NewGuid().ToString().Substring(0, 8)
        For Each strName As String In {strActive, strRetired}
            ' Only ID, name and IsActive are given, so this one statement serves every table in
            ' the theory.
            Execute(String.Format("INSERT INTO [{0}] ([{1}], [{2}], [IsActive]) VALUES (newid(), @Name, @IsActive)", strTable, strIDColumn, strNameColumn),
                    New SqlParameter("@Name", strName), New SqlParameter("@IsActive", strName Is strActive))
        Next

        Using frmScreen As Form = OpenScreen(typScreen)
            ' Single asserts the screen holds exactly one grid; strCaption is the header text,
            ' which for some screens differs from strNameColumn.
            Dim dgvShown As DataGridView = ShownTable(FindControls(Of UltraGrid)(frmScreen).Single())
            Assert.True(ShownRowIndex(dgvShown, strCaption, strActive) >= 0, strActive & " is not listed.")
            Assert.Equal(-1, ShownRowIndex(dgvShown, strCaption, strRetired))
        End Using
    End Sub

    ''' <summary>
    ''' A typed cell reaches the DataRow, and leaving the row raises AfterRowUpdate, whose handler saves
    ''' the row.
    ''' </summary>
    <Fact>
    Public Sub NewRowTypedAndLeftIsSaved()
        ' The seeded location supplies a row 0 other than the new row, so moving focus there later
        ' leaves the new row.
        AddLocation("Site " & Guid.NewGuid().ToString().Substring(0, 8))
        Dim strState As String = "S" & Guid.NewGuid().ToString().Substring(0, 6)
        ' A fresh active state must exist before the screen opens, because the State drop-down is
        ' filled on load.
        Execute("INSERT INTO [tbStates] ([StateID], [StateName], [IsActive]) VALUES (newid(), @Name, 1)", New SqlParameter("@Name", strState))
        Dim strName As String = "New " & Guid.NewGuid().ToString().Substring(0, 8)

        Using frmScreen As frmLocationView = CType(OpenScreen(GetType(frmLocationView)), frmLocationView)
            Dim intRowUpdates As Integer = 0
            ' Counts AfterRowUpdate raises so the test can show that typing alone doesn't update
            ' the row and leaving it does, exactly once.
            AddHandler frmScreen.gridView.AfterRowUpdate, Sub() intRowUpdates += 1
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)

            ClickItem(frmScreen.UltraExplorerBar1, "New Row")
            ' New Row appends to the bound DataTable, so its last DataRow is the new one, already
            ' marked active and given a LocationID before anything is typed.
            Dim drNew As DataRow = CType(frmScreen.gridView.DataSource, DataTable).Rows.Cast(Of DataRow)().Last()
            Assert.True(CBool(drNew("IsActive")))
            Dim guidLocationID As Guid = CType(drNew("LocationID"), Guid)
            ' New Row leaves the current cell on the new row, so its index is where typing goes.
            Dim intRow As Integer = dgvShown.CurrentCell.RowIndex
            TypeIntoCell(dgvShown, intRow, "LocationName", strName)
            TypeIntoCell(dgvShown, intRow, "PostCode", "830")
            Assert.Equal(strName, drNew("LocationName"))
            ' The State column's drop-down offers the states; a pick sets the cell's value.
            Dim intIndex As Integer = -1
            ' GetText looks up the item by value; getting strState back shows the list uses the
            ' state name as both value and display text.
            Assert.Equal(strState, frmScreen.gridView.DisplayLayout.Bands(0).Columns("State").ValueList.GetText(strState, intIndex))
            ' The value is set on the grid cell directly, standing for a pick from the drop-down.
            frmScreen.gridView.ActiveRow.Cells("State").Value = strState
            ' Still zero here: editing cells, even several, doesn't raise AfterRowUpdate until
            ' focus leaves the row.
            Assert.Equal(0, intRowUpdates)

            ' Moving to row 0, which is the seeded location and not the new row, raises
            ' AfterRowUpdate once, and its handler writes the row.
            dgvShown.CurrentCell = dgvShown(0, 0)
            Application.DoEvents()
            Assert.Equal(1, intRowUpdates)
            Assert.Equal(strName, ValueOf("tbLocations", "LocationID", guidLocationID, "LocationName"))
            Assert.Equal(830, CInt(ValueOf("tbLocations", "LocationID", guidLocationID, "PostCode")))
            Assert.Equal(strState, ValueOf("tbLocations", "LocationID", guidLocationID, "State"))
        End Using
        ' Opened again, the screen lists it.
        Using frmScreen As frmLocationView = CType(OpenScreen(GetType(frmLocationView)), frmLocationView)
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            ' The postcode saved as 830 is displayed padded to four digits, so the reopened list
            ' shows "0830".
            Assert.Equal("0830", dgvShown(ColumnIndex(dgvShown, "PostCode"), ShownRowIndex(dgvShown, "LocationName", strName)).FormattedValue)
        End Using
    End Sub

    ''' <summary>
    ''' New Row twice in a row: the first new row is saved as the second comes, the second when it is left.
    ''' </summary>
    <Fact>
    Public Sub TwoNewRowsInARowAreBothSaved()
        ' A row for row 0 to move to, as the new rows are appended after it.
        Execute("INSERT INTO [tbStates] ([StateID], [StateName], [IsActive]) VALUES (newid(), 'Beside', 1)")
        Dim aNames() As String = {"S" & Guid.NewGuid().ToString().Substring(0, 6), "S" & Guid.NewGuid().ToString().Substring(0, 6)}

        Using frmScreen As frmStateView = CType(OpenScreen(GetType(frmStateView)), frmStateView)
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            For Each strName As String In aNames
                ' The second click leaves the first new row, which saves it; an empty message list
                ' shows that save raised no error box.
                Assert.Empty(AnswerMessageBoxes(Sub() ClickItem(frmScreen.UltraExplorerBar1, "New Row")))
                TypeIntoCell(dgvShown, dgvShown.CurrentCell.RowIndex, "State", strName)
            Next
            ' Leaving the second new row for row 0 saves it; it is never left by another New Row
            ' click.
            Assert.Empty(AnswerMessageBoxes(Sub() dgvShown.CurrentCell = dgvShown(0, 0)))
        End Using
        For Each strName As String In aNames
            ' A count of exactly one active row per name shows each new row was inserted once, not
            ' again on a later row change.
            Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [tbStates] WHERE [StateName] = @Name AND [IsActive] = 1", New SqlParameter("@Name", strName))))
        Next
    End Sub

    ''' <summary>
    ''' An edit is saved once the row is left, and Delete Row, once confirmed, sets IsActive to
    ''' false in place of removing the row, then drops it from the list.
    ''' </summary>
    <Fact>
    Public Sub EditedRowIsSavedAndDeleteRowRetiresIt()
        Dim strName As String = "Edit " & Guid.NewGuid().ToString().Substring(0, 8)
        Dim guidLocationID As Guid = AddLocation(strName)

        Using frmScreen As frmLocationView = CType(OpenScreen(GetType(frmLocationView)), frmLocationView)
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            Dim intRow As Integer = ShownRowIndex(dgvShown, "LocationName", strName)
            TypeIntoCell(dgvShown, intRow, "Suburb", "Palmerston")
            ' Moves to any other row; AddLocation's second row guarantees one exists whichever
            ' index the named row has.
            dgvShown.CurrentCell = dgvShown(0, If(intRow = 0, 1, 0))
            Application.DoEvents()
            Assert.Equal("Palmerston", ValueOf("tbLocations", "LocationID", guidLocationID, "Suburb"))

            ' Delete Row acts on the current row, so focus goes back to the named row first.
            dgvShown.CurrentCell = dgvShown(0, intRow)
            ' Yes answers the confirmation box the delete raises.
            Dim lstMessages As List(Of String) = AnswerMessageBoxes(Sub() ClickItem(frmScreen.UltraExplorerBar1, "Delete Row"), DialogResult.Yes)
            Assert.Equal("Are you sure you want to delete this record?", Assert.Single(lstMessages))
            Assert.False(CBool(ValueOf("tbLocations", "LocationID", guidLocationID, "IsActive")))
            ' The displayed table is fetched again, as the list may be rebuilt after the delete.
            Assert.Equal(-1, ShownRowIndex(ShownTable(frmScreen.gridView), "LocationName", strName))
        End Using
    End Sub

    ''' <summary>
    ''' A postcode past the screen's mask (four digits) is refused: the cell keeps its value and leaving the row saves nothing.
    ''' </summary>
    <Fact>
    Public Sub PostCodePastItsMaskIsNotSaved()
        Dim strName As String = "Mask " & Guid.NewGuid().ToString().Substring(0, 8)
        Dim guidLocationID As Guid = AddLocation(strName)

        Using frmScreen As frmLocationView = CType(OpenScreen(GetType(frmLocationView)), frmLocationView)
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            Dim intRow As Integer = ShownRowIndex(dgvShown, "LocationName", strName)
            ' Five digits is one more than the four the mask takes.
            TypeIntoCell(dgvShown, intRow, "PostCode", "61050")
            ' The refused edit leaves the active row's value at the seeded 800.
            Assert.Equal(800, CInt(frmScreen.gridView.ActiveRow.Cells("PostCode").Value))
            ' Discards any edit still pending in the cell, so leaving the row has no change to
            ' save.
            dgvShown.CancelEdit()
            dgvShown.CurrentCell = dgvShown(0, If(intRow = 0, 1, 0))
            Application.DoEvents()
        End Using
        ' Checked after the form is disposed, so nothing written on close could pass unseen.
        Assert.Equal(800, CInt(ValueOf("tbLocations", "LocationID", guidLocationID, "PostCode")))
    End Sub

    ''' <summary>
    ''' Delete Row with no row chosen shows a message instead of deleting anything.
    ''' </summary>
    <Fact>
    Public Sub DeleteRowWithNoRowChosenSaysSo()
        ' Ensures the list isn't empty, so the message comes from no row being chosen, not from an
        ' empty grid.
        Execute("INSERT INTO [tbRegions] ([RegionID], [RegionName], [IsActive]) VALUES (newid(), 'Unchosen', 1)")
        Using frmScreen As frmRegionView = CType(OpenScreen(GetType(frmRegionView)), frmRegionView)
            Dim lstMessages As List(Of String) = AnswerMessageBoxes(Sub() ClickItem(frmScreen.UltraExplorerBar1, "Delete Row"))
            Assert.Equal("Please choose a record!", Assert.Single(lstMessages))
        End Using
    End Sub

    ''' <summary>
    ''' On the plant screen, New Row writes the rig to the database at once, and each cell edit is
    ''' saved without leaving the row.
    ''' </summary>
    <Fact>
    Public Sub PlantNewRowInsertsTheRigAndEachCellSavesAtOnce()
        Dim guidYardID As Guid = Guid.NewGuid()
        Dim strYard As String = "Yard " & guidYardID.ToString().Substring(0, 8)
        ' The yard's Address2 is what the Yard column displays, so a unique one can be matched in
        ' the grid.
        Execute("INSERT INTO [tbYards] ([YardID], [BranchName], [Address2], [IsActive]) VALUES (@ID, 'Branch', @Address2, 1)",
                New SqlParameter("@ID", guidYardID), New SqlParameter("@Address2", strYard))
        Dim strName As String = "P" & Guid.NewGuid().ToString().Substring(0, 8)

        Using frmScreen As frmPlantRegisterView = CType(OpenScreen(GetType(frmPlantRegisterView)), frmPlantRegisterView)
            ClickItem(frmScreen.UltraExplorerBar1, "New Row")
            Dim guidRigID As Guid = CType(frmScreen.gridView.ActiveRow.Cells("RigID").Value, Guid)
            ' Read right after the click, before anything is typed, so the insert happened on New
            ' Row itself.
            Assert.True(CBool(ValueOf("tbRigs", "RigID", guidRigID, "IsActive")))
            Assert.IsType(Of Date)(ValueOf("tbRigs", "RigID", guidRigID, "CreatedDate"))

            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            Dim intRow As Integer = dgvShown.CurrentCell.RowIndex
            TypeIntoCell(dgvShown, intRow, "Plant No", strName)
            ' Checked with no row change in between, so the single cell edit was saved alone.
            Assert.Equal(strName, ValueOf("tbRigs", "RigID", guidRigID, "RigName"))
            ' The Yard column offers the yards by their address; a pick saves the yard as LocationID.
            frmScreen.gridView.ActiveRow.Cells("LocationID").Value = guidYardID
            Assert.Equal(guidYardID, ValueOf("tbRigs", "RigID", guidRigID, "LocationID"))
            ' The cell holds the YardID, while the displayed text is the yard's address.
            Assert.Equal(strYard, dgvShown(ColumnIndex(dgvShown, "Yard"), intRow).FormattedValue)
        End Using
    End Sub

    ''' <summary>
    ''' Export Excel writes the grid's rows to the chosen file with the grid's number formats, and
    ''' reports when the file can't be replaced.
    ''' </summary>
    <Fact>
    Public Sub PlantExportWritesTheGridsRowsToAnXlsx()
        Dim strName As String = "E" & Guid.NewGuid().ToString().Substring(0, 8)
        Dim guidYardID As Guid = Guid.NewGuid()
        Execute("INSERT INTO [tbYards] ([YardID], [BranchName], [Address2], [IsActive]) VALUES (@ID, 'Branch', @Address2, 1)",
                New SqlParameter("@ID", guidYardID), New SqlParameter("@Address2", "Yard of " & strName))
        ' The rig gets the new yard so the Yard column has an address to export.
        Execute("UPDATE [tbRigs] SET [LocationID] = @YardID WHERE [RigID] = @ID", New SqlParameter("@YardID", guidYardID), New SqlParameter("@ID", AddRig(strName)))
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "Plant Register " & strName & ".xlsx")

        Using frmScreen As frmPlantRegisterView = CType(OpenScreen(GetType(frmPlantRegisterView)), frmPlantRegisterView)
            Dim lstMessages As List(Of String) = Nothing
            ' Message boxes are collected inside the save dialog's action, as they appear while
            ' the export runs after the file name is given.
            AnswerSaveDialog(Sub() lstMessages = AnswerMessageBoxes(Sub() ClickItem(frmScreen.UltraExplorerBar1, "Export Excel")), strFile)
            Assert.Equal("Exported Successfully!", Assert.Single(lstMessages))
            Using wbBook As New ClosedXML.Excel.XLWorkbook(strFile)
                Dim wsSheet As ClosedXML.Excel.IXLWorksheet = wbBook.Worksheet(1)
                Dim lstHeaders As List(Of String) = wsSheet.Row(1).CellsUsed().Select(Function(c) c.GetString()).ToList()
                ' The rig's row is found by its first cell, so Plant No is taken to be the sheet's
                ' first column.
                Dim rowRig As ClosedXML.Excel.IXLRow = wsSheet.RowsUsed().Single(Function(r) r.Cell(1).GetString() = strName)
                ' IndexOf is zero-based and ClosedXML cells are one-based, hence the +1; a missing
                ' header gives index -1 and so cell 0, which throws.
                Dim celTorque As ClosedXML.Excel.IXLCell = rowRig.Cell(lstHeaders.IndexOf("Torque") + 1)
                Assert.Equal(250.5, celTorque.GetDouble())
                ' The handler gives these columns their grid format in the sheet.
                Assert.Equal("###.0", celTorque.Style.NumberFormat.Format)
                Assert.Equal("$#,###", rowRig.Cell(lstHeaders.IndexOf("Plant Rate") + 1).Style.NumberFormat.Format)
                ' The yard drop-down column exports the address it shows.
                Assert.Equal("Yard of " & strName, rowRig.Cell(lstHeaders.IndexOf("Yard") + 1).GetString())
            End Using

            ' The file open in another program: the export says so.
            Using fsOpen As New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                ' Yes answers every box raised; Contains is used as this export may show more than
                ' one message.
                AnswerSaveDialog(Sub() lstMessages = AnswerMessageBoxes(Sub() ClickItem(frmScreen.UltraExplorerBar1, "Export Excel"), DialogResult.Yes), strFile)
            End Using
            Assert.Contains("Unable to replace file. Please close Excel file then try again.", lstMessages)
        End Using
        ' The second export's handle is closed by now, so the file can be deleted.
        IO.File.Delete(strFile)
    End Sub

    ''' <summary>
    ''' A view-only user sees only Export Excel and can't edit a rig's cells, and nothing is
    ''' written.
    ''' </summary>
    <Fact>
    Public Sub ViewOnlyUserCanNeitherAddNorEditRigs()
        ' Overrides the admin flags the constructor set; the screen reads them when it loads.
        g_blnIsAdmin = False
        g_blnIsViewOnlyUser = True
        Dim strName As String = "V" & Guid.NewGuid().ToString().Substring(0, 8)
        Dim guidRigID As Guid = AddRig(strName)

        Using frmScreen As frmPlantRegisterView = CType(OpenScreen(GetType(frmPlantRegisterView)), frmPlantRegisterView)
            ' Only the Export Excel button is visible, in that exact array, so a new or renamed
            ' visible button fails the test.
            Assert.Equal({"Export Excel"}, FindControls(Of Button)(frmScreen.UltraExplorerBar1).Where(Function(b) b.Visible).Select(Function(b) b.Text).ToArray())
            Dim dgvShown As DataGridView = ShownTable(frmScreen.gridView)
            dgvShown.CurrentCell = dgvShown(ColumnIndex(dgvShown, "Model"), ShownRowIndex(dgvShown, "Plant No", strName))
            ' BeginEdit returning False shows the Model cell refuses editing.
            Assert.False(dgvShown.BeginEdit(True))
        End Using
        ' AddRig never sets RigModel, so DBNull shows nothing was written to it.
        Assert.IsType(Of DBNull)(ValueOf("tbRigs", "RigID", guidRigID, "RigModel"))
    End Sub

End Class
