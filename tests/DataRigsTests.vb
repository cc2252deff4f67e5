''' <summary>
''' Rigs, yards, locations, states and regions through their data classes, against the stand-in
''' SQL Server: the lists the screens bind, the rig edits of the plant register and the retiring of
''' rows.
''' </summary>
Public Class DataRigsTests

    Public Sub New()
        UseTestDatabase()
    End Sub

    ''' <summary>A name no other test uses.</summary>
    Private Shared Function UniqueName(ByVal strPrefix As String) As String
        Return strPrefix & " " & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ''' <summary>Adds an active yard whose street address line 2 is the given text.</summary>
    Private Shared Function AddYard(ByVal strAddress2 As String, ByVal strRegionName As String, ByVal blnIsActive As Boolean) As Guid
        Return clsDbtbYards.Insert(1, "Branch", "Company", "Yard", strRegionName, "QLD", Nothing, Nothing, Nothing,
                                   "1 Street", strAddress2, Nothing, Nothing, Nothing, Nothing, blnIsActive)
    End Function

    ''' <summary>Adds a rig the way the plant register does, then gives it a name, type and yard.</summary>
    Private Shared Function AddRig(ByVal strRigName As String, ByVal strResourceType As String, ByVal guidYardID As Guid) As Guid
        Dim guidRigID As Guid = Guid.NewGuid()
        clsDbtbRigs.InsertRig(guidRigID, True, Date.Now)
        clsDbtbRigs.Update(guidRigID, New SqlParameter("@RigName", strRigName), New SqlParameter("@ResourceType", strResourceType),
                           New SqlParameter("@RigModel", "Model " & strRigName), New SqlParameter("@LocationID", guidYardID))
        Return guidRigID
    End Function

    <Fact>
    Public Sub RigInsertedUpdatedAndRetiredLikeThePlantRegister()
        Dim guidRigID As Guid = Guid.NewGuid()
        clsDbtbRigs.InsertRig(guidRigID, True, #3/1/2026#)
        clsDbtbRigs.Update(guidRigID, New SqlParameter("@RigName", "PR-Edit"), New SqlParameter("@ResourceRate", 12500D))

        Dim drRig As clsDbtbRigs.clsDrtbRigs = clsDbtbRigs.GetDataRow(guidRigID)
        Assert.Equal("PR-Edit", drRig.RigName)
        Assert.Equal(12500D, drRig.ResourceRate)
        Assert.Equal(#3/1/2026#, drRig.CreatedDate)
        Assert.True(drRig.IsActive)

        ' Retiring only clears IsActive; the other columns stay.
        clsDbtbRigs.Update(guidRigID, New SqlParameter("@IsActive", False))
        drRig = clsDbtbRigs.GetDataRow(guidRigID)
        Assert.False(drRig.IsActive)
        Assert.Equal("PR-Edit", drRig.RigName)
    End Sub

    <Fact>
    Public Sub RigListsHoldActivePilingRigsWithTheirYard()
        Dim strYard As String = UniqueName("Yard")
        Dim guidYardID As Guid = AddYard(strYard, "North", True)
        Dim strRigName As String = UniqueName("Rig")
        Dim guidRigID As Guid = AddRig(strRigName, "Piling Rig", guidYardID)
        Dim guidOtherID As Guid = AddRig(UniqueName("Crane"), "Crane", guidYardID)

        ' The jobs screen's rig drop-down binds RigID, RigName, RigModel, Address2 (the yard) and
        ' ResourceID.
        Dim dtRigs As DataTable = clsDbtbRigs.GetRigs()
        Dim drRig As DataRow = dtRigs.Select("RigID = '" & guidRigID.ToString() & "'").Single()
        Assert.Equal(strYard, drRig("Address2"))
        Assert.Equal("Model " & strRigName, drRig("RigModel"))
        Assert.True(dtRigs.Columns.Contains("ResourceID"))
        Assert.Empty(dtRigs.Select("RigID = '" & guidOtherID.ToString() & "'"))

        ' The export reads RigName, RigModel, ResourceID, the yard's Address2 and its RegionName.
        Dim dtExport As DataTable = clsDbtbRigs.GetRigsForExporting()
        Dim drExport As DataRow = dtExport.Select("RigID = '" & guidRigID.ToString() & "'").Single()
        Assert.Equal(strRigName, drExport("RigName"))
        Assert.Equal(strYard, drExport("Address2"))
        Assert.Equal("North", drExport("RegionName"))
        Assert.Empty(dtExport.Select("RigID = '" & guidOtherID.ToString() & "'"))
    End Sub

    <Fact>
    Public Sub YardListHoldsActiveYardsUnderStreetAddress2()
        Dim strActive As String = UniqueName("Yard")
        Dim guidActiveID As Guid = AddYard(strActive, "South", True)
        Dim guidRetiredID As Guid = AddYard(UniqueName("Yard"), "South", False)

        Dim dtYards As DataTable = clsDbtbYards.GetYards()
        Dim drYard As DataRow = dtYards.Select("YardID = '" & guidActiveID.ToString() & "'").Single()
        Assert.Equal(strActive, drYard("Street Address 2"))
        Assert.Empty(dtYards.Select("YardID = '" & guidRetiredID.ToString() & "'"))
    End Sub

    <Fact>
    Public Sub SiteAddressListHoldsActiveLocationsAndDropsRetiredOnes()
        Dim strAddress As String = UniqueName("Site")
        Dim guidLocationID As Guid = clsDbtbLocations.Insert("Location", strAddress, "Suburb", "WA", 6000, Nothing, Nothing, True)

        Dim dtLocations As DataTable = clsDbtbLocations.GetLocation()
        For Each strColumn As String In {"LocationID", "LocationName", "StreetAddress2", "State", "IsActive"}
            Assert.True(dtLocations.Columns.Contains(strColumn), strColumn)
        Next
        Assert.Equal("WA", dtLocations.Select("StreetAddress2 = '" & strAddress & "'").Single()("State"))

        ' The location screen retires a row by clearing IsActive.
        clsDbtbLocations.Update(guidLocationID, New SqlParameter("@IsActive", False))
        Assert.Empty(clsDbtbLocations.GetLocation().Select("LocationID = '" & guidLocationID.ToString() & "'"))
    End Sub

    ''' <summary>Adds a row to a name table the way the state and region screens' grids do.</summary>
    Private Shared Function AddNameRow(ByVal strTable As String, ByVal strIDColumn As String, ByVal strNameColumn As String, ByVal strName As String) As Guid
        Dim guidID As Guid = Guid.NewGuid()
        Using scConnection As New SqlConnection(g_strConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("INSERT INTO [" & strTable & "] ([" & strIDColumn & "], [" & strNameColumn & "], [IsActive]) VALUES (@ID, @Name, 1)", scConnection)
                scCommand.Parameters.AddWithValue("@ID", guidID)
                scCommand.Parameters.AddWithValue("@Name", strName)
                scCommand.ExecuteNonQuery()
            End Using
        End Using
        Return guidID
    End Function

    ''' <summary>The rows whose name starts with the prefix, in the table's order.</summary>
    Private Shared Function RowsNamed(ByVal dtTable As DataTable, ByVal strNameColumn As String, ByVal strPrefix As String) As DataRow()
        Return dtTable.Rows.Cast(Of DataRow)().Where(Function(dr) CStr(dr(strNameColumn)).StartsWith(strPrefix)).ToArray()
    End Function

    <Fact>
    Public Sub StatesComeSortedAndARetiredStateIsMarkedInactive()
        Dim strPrefix As String = UniqueName("State")
        Dim guidFirstID As Guid = AddNameRow("tbStates", "StateID", "StateName", strPrefix & " A")
        AddNameRow("tbStates", "StateID", "StateName", strPrefix & " B")

        clsDbtbStates.Update(guidFirstID, New SqlParameter("@IsActive", False))

        Dim aRows() As DataRow = RowsNamed(clsDbtbStates.GetDataTableSort("StateName DESC"), "StateName", strPrefix)
        Assert.Equal({strPrefix & " B", strPrefix & " A"}, aRows.Select(Function(dr) CStr(dr("StateName"))).ToArray())
        Assert.Equal({True, False}, aRows.Select(Function(dr) CBool(dr("IsActive"))).ToArray())
    End Sub

    <Fact>
    Public Sub RegionsComeSortedAndARetiredRegionIsMarkedInactive()
        Dim strPrefix As String = UniqueName("Region")
        AddNameRow("tbRegions", "RegionID", "RegionName", strPrefix & " A")
        Dim guidSecondID As Guid = AddNameRow("tbRegions", "RegionID", "RegionName", strPrefix & " B")

        clsDbtbRegions.Update(guidSecondID, New SqlParameter("@IsActive", False))

        Dim aRows() As DataRow = RowsNamed(clsDbtbRegions.GetDataTableSort("RegionName ASC"), "RegionName", strPrefix)
        Assert.Equal({strPrefix & " A", strPrefix & " B"}, aRows.Select(Function(dr) CStr(dr("RegionName"))).ToArray())
        Assert.Equal({True, False}, aRows.Select(Function(dr) CBool(dr("IsActive"))).ToArray())
    End Sub

    <Fact>
    Public Sub RigSortRefusesAnOrderThatIsNotAColumnList()
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(
            Function() clsDbtbRigs.GetDataTableSort("RigName; DELETE FROM tbRigs"))
        Assert.Contains("Invalid sort order", ex.Message)
    End Sub

End Class
