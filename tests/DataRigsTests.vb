''' <summary>
''' Rigs through their data class, against the stand-in SQL Server: the rig lists the Jobs screen and its
''' export bind, and the sort order the assign resource dialog's rig list takes.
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
    Public Sub RigSortRefusesAnOrderThatIsNotAColumnList()
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(
            Function() clsDbtbRigs.GetDataTableSort("RigName; DELETE FROM tbRigs"))
        Assert.Contains("Invalid sort order", ex.Message)
    End Sub

End Class
