' Defines the database upgrade data and default yard rows. The module constructor builds
' g_udUpgrades from the SQL that reads, updates or inserts the DatabaseVersion row of tbDBVersion,
' plus a list of versions, each naming tables and fields. Two helpers insert the default tbYards
' rows through a connection the caller supplies.
Imports System.Data

Module modDbUpgrade

    Public g_udUpgrades As UpgradeDatabase

    ''' <summary>
    ''' A module's Sub New is its shared constructor, so g_udUpgrades is built once, before the
    ''' first use of any member of this module.
    ''' </summary>
    Sub New()

        ' All three statements touch only the row whose Property is 'DatabaseVersion'; the update
        ' and the insert take the version text through @Value.
        Dim strCheckCmd As String = "SELECT [Value] FROM [tbDBVersion] WHERE [Property] = 'DatabaseVersion'"
        Dim strUpdateCmd As String = "UPDATE [tbDBVersion] SET [Value] = @Value WHERE [Property] = 'DatabaseVersion'"
        Dim strInsertCmd As String = "INSERT INTO [tbDBVersion] ([Property], [Value]) VALUES ('DatabaseVersion', @Value)"

        g_udUpgrades = New UpgradeDatabase(strCheckCmd, strUpdateCmd, strInsertCmd, _
                                           New UpgradeVersion() { _
                                               New UpgradeVersion("1.0.0.0", _
                                                                  New UpgradeEntryVersion() { _
                                                                        New UpgradeTable("tbDBVersion", New UpgradeEntryTable() { _
                                                                                                             New UpgradeField("Property", SqlDbType.NVarChar, 50, -1, True, False, Nothing, False), _
                                                                                                             New UpgradeField("Value", SqlDbType.NVarChar, 200, -1, False, False, Nothing, False)}) _
                                                                   } _
                                                                  ), _
                                               New UpgradeVersion("1.0.0.1", New UpgradeEntryVersion() { _
                                                                        New UpgradeTable("tbJobs", New UpgradeEntryTable() { _
                                                                                                                New UpgradeField("Northing", SqlDbType.NVarChar, 50, -1, False, False, Nothing, False), _
                                                                                                                New UpgradeField("Easting", SqlDbType.NVarChar, 50, -1, False, False, Nothing, False)}) _
                                                                    } _
                                                                    ) _
                                           } _
                                           )
    End Sub

    ''' <summary>
    ''' Inserts thirteen yards with indexes 0 to 12 in the order listed; the connection must already
    ''' be open, because ExecuteNonQuery needs an open connection.
    ''' </summary>
    Private Sub InsertDefalltValueForYardTable(scConnection As SqlClient.SqlConnection)
        'Insert default data into yards table
        InsertYardData("Eagle Farm QLD", 0, scConnection)
        InsertYardData("St Marys NSW", 1, scConnection)
        InsertYardData("Kwinana WA", 2, scConnection)
        InsertYardData("Coolaroo VIC", 3, scConnection)
        InsertYardData("Heatherbrae NSW", 4, scConnection)
        InsertYardData("Other QLD", 5, scConnection)
        InsertYardData("Other NSW", 6, scConnection)
        InsertYardData("Other WA", 7, scConnection)
        InsertYardData("Other VIC", 8, scConnection)
        InsertYardData("Other SA", 9, scConnection)
        InsertYardData("Other NT", 10, scConnection)
        InsertYardData("Other ACT", 11, scConnection)
        InsertYardData("Other TAS", 12, scConnection)
    End Sub

    Private Sub InsertYardData(strYardName As String, intYardIndex As Integer, scConnection As SqlClient.SqlConnection)
        Dim strSQLQuery As String
        ' With no column list, the values fill the tbYards columns by position: a new GUID from
        ' newid(), the name, the index and a literal 1.
        strSQLQuery = "INSERT INTO tbYards VALUES (newid() , @YardName, @YardIndex, 1)"

        Using scCommand As New SqlClient.SqlCommand(strSQLQuery, scConnection)
            scCommand.Parameters.AddWithValue("@YardName", strYardName)
            scCommand.Parameters.AddWithValue("@YardIndex", intYardIndex)
            scCommand.ExecuteNonQuery()
        End Using

    End Sub

End Module
