' Writes new rows to the tbYards table and reads the active yards back as a DataTable, using
' parameterised SQL through SqlClient. The four Insert overloads share one INSERT statement and
' one rule for nulls. They differ on two points: whether the YardID is a new Guid made here or one
' supplied by the caller, and whether the connection is opened here from g_strConnectionString or
' is an open one passed in. GetYards opens its own connection, fills an untyped DataTable and
' returns it. Each method rethrows a thread abort as it is and wraps any other failure in an
' ApplicationException whose message names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbYards
#Region "Insert Method"

    '''<summary>
    '''CRUD Method: Insert
    '''</summary>
    '''<param name="shtBranchNo">Value for BranchNo in tbYards.</param>
    '''<param name="strBranchName">Value for BranchName in tbYards.</param>
    '''<param name="strCompanyName">Value for CompanyName in tbYards.</param>
    '''<param name="strBranchType">Value for BranchType in tbYards.</param>
    '''<param name="strRegionName">Value for RegionName in tbYards.</param>
    '''<param name="strStateName">Value for StateName in tbYards.</param>
    '''<param name="strPhoneNo">Value for PhoneNo in tbYards.</param>
    '''<param name="strFaxNo">Value for FaxNo in tbYards.</param>
    '''<param name="strLotUnitNo">Value for LotUnitNo in tbYards.</param>
    '''<param name="strAddress1">Value for Address1 in tbYards.</param>
    '''<param name="strAddress2">Value for Address2 in tbYards.</param>
    '''<param name="strLockedBag">Value for LockedBag in tbYards.</param>
    '''<param name="strPostalAddress1">Value for PostalAddress1 in tbYards.</param>
    '''<param name="strPostalAddress2">Value for PostalAddress2 in tbYards.</param>
    '''<param name="strEmailAddress">Value for EmailAddress in tbYards.</param>
    '''<param name="blnIsActive">Value for IsActive in tbYards.</param>
    Friend Shared Function Insert(
      ByVal shtBranchNo As System.Nullable(Of Int16),
      ByVal strBranchName As String,
      ByVal strCompanyName As String,
      ByVal strBranchType As String,
      ByVal strRegionName As String,
      ByVal strStateName As String,
      ByVal strPhoneNo As String,
      ByVal strFaxNo As String,
      ByVal strLotUnitNo As String,
      ByVal strAddress1 As String,
      ByVal strAddress2 As String,
      ByVal strLockedBag As String,
      ByVal strPostalAddress1 As String,
      ByVal strPostalAddress2 As String,
      ByVal strEmailAddress As String,
      ByVal blnIsActive As Boolean
      ) As System.Guid

        ' Seventeen columns are paired by position with seventeen named placeholders. Each
        ' placeholder must get exactly one parameter of the same name below, because SqlClient
        ' matches parameters by name, not by the order they are added. The same text is repeated
        ' in all four overloads, so a column change has to be made in each of them.
        Const strSQL As String = "INSERT INTO [tbYards] ([YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive]) " & _
                                   "VALUES (@YardID, @BranchNo, @BranchName, @CompanyName, @BranchType, @RegionName, @StateName, @PhoneNo, @FaxNo, @LotUnitNo, @Address1, @Address2, @LockedBag, @PostalAddress1, @PostalAddress2, @EmailAddress, @IsActive)"

        ' The key is generated on the client before any database work, so the caller gets the new
        ' row's YardID without a second query to read it back. It is declared outside the Try so
        ' the Return after the Try can still reach it.
        Dim guidYardID As System.Guid = System.Guid.NewGuid
        Try
            ' This overload owns its connection: it builds one from the shared connection string,
            ' and the Using block disposes it on success and on failure, so no connection is left
            ' open if any step below throws.
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' YardID is never null here, since it always holds the Guid generated above.
                    scCommand.Parameters.Add("@YardID", SqlDbType.UniqueIdentifier).Value = guidYardID
                    ' A Nullable(Of Int16) without a value must become DBNull explicitly. For
                    ' example, Nothing is sent as SQL NULL, while 12 is boxed as the Int16 12.
                    ' SmallInt covers the same range as Int16 (-32768 to 32767), so a value cannot
                    ' overflow at this step.
                    If Not shtBranchNo.HasValue Then
                        scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = shtBranchNo
                    End If
                    ' Each string column follows the same rule. Only a Nothing reference is turned
                    ' into DBNull.Value; any other string is passed through unchanged, whatever
                    ' its content. The swap is needed because SqlClient treats a parameter whose
                    ' Value is Nothing as not supplied, and the INSERT would then fail on the
                    ' missing @BranchName.
                    If strBranchName Is Nothing Then
                        scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = strBranchName
                    End If
                    If strCompanyName Is Nothing Then
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = strCompanyName
                    End If
                    If strBranchType Is Nothing Then
                        scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = strBranchType
                    End If
                    If strRegionName Is Nothing Then
                        scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = strRegionName
                    End If
                    If strStateName Is Nothing Then
                        scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = strStateName
                    End If
                    If strPhoneNo Is Nothing Then
                        scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = strPhoneNo
                    End If
                    If strFaxNo Is Nothing Then
                        scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = strFaxNo
                    End If
                    If strLotUnitNo Is Nothing Then
                        scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = strLotUnitNo
                    End If
                    If strAddress1 Is Nothing Then
                        scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = strAddress1
                    End If
                    If strAddress2 Is Nothing Then
                        scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = strAddress2
                    End If
                    If strLockedBag Is Nothing Then
                        scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = strLockedBag
                    End If
                    If strPostalAddress1 Is Nothing Then
                        scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = strPostalAddress1
                    End If
                    If strPostalAddress2 Is Nothing Then
                        scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = strPostalAddress2
                    End If
                    If strEmailAddress Is Nothing Then
                        scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = strEmailAddress
                    End If
                    ' The Boolean maps directly to a bit: True is stored as 1 and False as 0.
                    ' Because it is not nullable, IsActive always gets a value from this method.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                    ' The affected-row count is not checked. A failed insert shows up only as an
                    ' exception, which the handlers below wrap.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Dispose at End Using would also close the connection. This explicit Close runs
                ' only on the success path; if anything above throws, it is skipped and the Using
                ' block still closes the connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A separate handler for ThreadAbortException keeps a thread abort from being caught
            ' by the general handler below and turned into an ApplicationException. The plain
            ' Throw rethrows it with its original stack.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a connection error, a constraint violation or a type
            ' conversion problem, is rethrown as an ApplicationException whose message reads
            ' clsDbtbYards.Insert: Error inserting record to table "tbYards": followed by the
            ' original message. The original exception is kept as InnerException so its details
            ' are not lost.
            Throw New System.ApplicationException("clsDbtbYards.Insert: Error inserting record to table ""tbYards"": " & ex.Message, ex)
        End Try

        ' This line is reached only after ExecuteNonQuery has returned. A caller therefore never
        ' gets a YardID for a row whose insert threw.
        Return guidYardID

    End Function

    '''<summary>
    '''CRUD Method: Insert
    '''</summary>
    '''<param name="guidYardID">Value for YardID in tbYards.</param>
    '''<param name="shtBranchNo">Value for BranchNo in tbYards.</param>
    '''<param name="strBranchName">Value for BranchName in tbYards.</param>
    '''<param name="strCompanyName">Value for CompanyName in tbYards.</param>
    '''<param name="strBranchType">Value for BranchType in tbYards.</param>
    '''<param name="strRegionName">Value for RegionName in tbYards.</param>
    '''<param name="strStateName">Value for StateName in tbYards.</param>
    '''<param name="strPhoneNo">Value for PhoneNo in tbYards.</param>
    '''<param name="strFaxNo">Value for FaxNo in tbYards.</param>
    '''<param name="strLotUnitNo">Value for LotUnitNo in tbYards.</param>
    '''<param name="strAddress1">Value for Address1 in tbYards.</param>
    '''<param name="strAddress2">Value for Address2 in tbYards.</param>
    '''<param name="strLockedBag">Value for LockedBag in tbYards.</param>
    '''<param name="strPostalAddress1">Value for PostalAddress1 in tbYards.</param>
    '''<param name="strPostalAddress2">Value for PostalAddress2 in tbYards.</param>
    '''<param name="strEmailAddress">Value for EmailAddress in tbYards.</param>
    '''<param name="blnIsActive">Value for IsActive in tbYards.</param>
    Friend Shared Sub Insert(
      ByVal guidYardID As System.Guid,
      ByVal shtBranchNo As System.Nullable(Of Int16),
      ByVal strBranchName As String,
      ByVal strCompanyName As String,
      ByVal strBranchType As String,
      ByVal strRegionName As String,
      ByVal strStateName As String,
      ByVal strPhoneNo As String,
      ByVal strFaxNo As String,
      ByVal strLotUnitNo As String,
      ByVal strAddress1 As String,
      ByVal strAddress2 As String,
      ByVal strLockedBag As String,
      ByVal strPostalAddress1 As String,
      ByVal strPostalAddress2 As String,
      ByVal strEmailAddress As String,
      ByVal blnIsActive As Boolean
      )

        ' Same statement as in the other overloads. Here every value, including YardID, comes from
        ' the caller, and nothing is returned.
        Const strSQL As String = "INSERT INTO [tbYards] ([YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive]) " & _
                                   "VALUES (@YardID, @BranchNo, @BranchName, @CompanyName, @BranchType, @RegionName, @StateName, @PhoneNo, @FaxNo, @LotUnitNo, @Address1, @Address2, @LockedBag, @PostalAddress1, @PostalAddress2, @EmailAddress, @IsActive)"

        ' No key is generated in this overload, so the Try wraps only the database work.
        Try
            ' Like the first overload, this one opens and disposes its own connection from
            ' g_strConnectionString.
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' The caller's Guid is sent unchanged and is not checked here. Whether a
                    ' YardID that already exists is rejected depends on the table's constraints.
                    ' Such a rejection reaches the caller as a wrapped ApplicationException.
                    scCommand.Parameters.Add("@YardID", SqlDbType.UniqueIdentifier).Value = guidYardID
                    ' Same null rule as the other overloads: a BranchNo without a value is stored
                    ' as NULL, and any value is sent as a SmallInt.
                    If Not shtBranchNo.HasValue Then
                        scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = shtBranchNo
                    End If
                    ' Only Nothing becomes NULL here. The same check is repeated for each of the
                    ' fourteen string columns that follow.
                    If strBranchName Is Nothing Then
                        scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = strBranchName
                    End If
                    If strCompanyName Is Nothing Then
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = strCompanyName
                    End If
                    If strBranchType Is Nothing Then
                        scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = strBranchType
                    End If
                    If strRegionName Is Nothing Then
                        scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = strRegionName
                    End If
                    If strStateName Is Nothing Then
                        scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = strStateName
                    End If
                    If strPhoneNo Is Nothing Then
                        scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = strPhoneNo
                    End If
                    If strFaxNo Is Nothing Then
                        scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = strFaxNo
                    End If
                    If strLotUnitNo Is Nothing Then
                        scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = strLotUnitNo
                    End If
                    If strAddress1 Is Nothing Then
                        scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = strAddress1
                    End If
                    If strAddress2 Is Nothing Then
                        scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = strAddress2
                    End If
                    If strLockedBag Is Nothing Then
                        scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = strLockedBag
                    End If
                    If strPostalAddress1 Is Nothing Then
                        scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = strPostalAddress1
                    End If
                    If strPostalAddress2 Is Nothing Then
                        scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = strPostalAddress2
                    End If
                    If strEmailAddress Is Nothing Then
                        scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = strEmailAddress
                    End If
                    ' IsActive is a plain Boolean, so it is always written as 0 or 1 and never as
                    ' NULL.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                    ' The row count returned here is discarded, as in the other overloads.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Runs only on success; the Using block closes the connection on the failure path.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The thread abort passes through unwrapped, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The message is identical to that of every other Insert overload, so it does not show
            ' which overload failed; the stack trace of the inner exception does.
            Throw New System.ApplicationException("clsDbtbYards.Insert: Error inserting record to table ""tbYards"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    '''CRUD Method: Insert
    '''</summary>
    '''<param name="scConnection">Connection object.</param>
    '''<param name="shtBranchNo">Value for BranchNo in tbYards.</param>
    '''<param name="strBranchName">Value for BranchName in tbYards.</param>
    '''<param name="strCompanyName">Value for CompanyName in tbYards.</param>
    '''<param name="strBranchType">Value for BranchType in tbYards.</param>
    '''<param name="strRegionName">Value for RegionName in tbYards.</param>
    '''<param name="strStateName">Value for StateName in tbYards.</param>
    '''<param name="strPhoneNo">Value for PhoneNo in tbYards.</param>
    '''<param name="strFaxNo">Value for FaxNo in tbYards.</param>
    '''<param name="strLotUnitNo">Value for LotUnitNo in tbYards.</param>
    '''<param name="strAddress1">Value for Address1 in tbYards.</param>
    '''<param name="strAddress2">Value for Address2 in tbYards.</param>
    '''<param name="strLockedBag">Value for LockedBag in tbYards.</param>
    '''<param name="strPostalAddress1">Value for PostalAddress1 in tbYards.</param>
    '''<param name="strPostalAddress2">Value for PostalAddress2 in tbYards.</param>
    '''<param name="strEmailAddress">Value for EmailAddress in tbYards.</param>
    '''<param name="blnIsActive">Value for IsActive in tbYards.</param>
    Friend Shared Function Insert(
      ByVal scConnection As SqlClient.SqlConnection,
      ByVal shtBranchNo As System.Nullable(Of Int16),
      ByVal strBranchName As String,
      ByVal strCompanyName As String,
      ByVal strBranchType As String,
      ByVal strRegionName As String,
      ByVal strStateName As String,
      ByVal strPhoneNo As String,
      ByVal strFaxNo As String,
      ByVal strLotUnitNo As String,
      ByVal strAddress1 As String,
      ByVal strAddress2 As String,
      ByVal strLockedBag As String,
      ByVal strPostalAddress1 As String,
      ByVal strPostalAddress2 As String,
      ByVal strEmailAddress As String,
      ByVal blnIsActive As Boolean
      ) As System.Guid

        ' Same statement again. This overload generates the key itself but works on a connection
        ' that belongs to the caller.
        Const strSQL As String = "INSERT INTO [tbYards] ([YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive]) " & _
                                   "VALUES (@YardID, @BranchNo, @BranchName, @CompanyName, @BranchType, @RegionName, @StateName, @PhoneNo, @FaxNo, @LotUnitNo, @Address1, @Address2, @LockedBag, @PostalAddress1, @PostalAddress2, @EmailAddress, @IsActive)"

        ' As in the first overload, the Guid is created before the Try so it can be returned after
        ' a successful insert.
        Dim guidYardID As System.Guid = System.Guid.NewGuid
        Try
            ' Only the command is disposed here. The caller's connection is not opened, closed or
            ' disposed, so it must already be open on entry. If it is not, ExecuteNonQuery throws
            ' an InvalidOperationException, which arrives wrapped in an ApplicationException. The
            ' same connection can then carry several inserts that the caller chooses to group.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The freshly generated key is sent as a uniqueidentifier.
                scCommand.Parameters.Add("@YardID", SqlDbType.UniqueIdentifier).Value = guidYardID
                ' A BranchNo without a value is stored as NULL, and a present value as a SmallInt,
                ' by the same rule used throughout.
                If Not shtBranchNo.HasValue Then
                    scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = shtBranchNo
                End If
                ' Only Nothing is mapped to DBNull.Value, which avoids the not-supplied parameter
                ' error that a Nothing Value would cause.
                If strBranchName Is Nothing Then
                    scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = strBranchName
                End If
                If strCompanyName Is Nothing Then
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = strCompanyName
                End If
                If strBranchType Is Nothing Then
                    scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = strBranchType
                End If
                If strRegionName Is Nothing Then
                    scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = strRegionName
                End If
                If strStateName Is Nothing Then
                    scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = strStateName
                End If
                If strPhoneNo Is Nothing Then
                    scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = strPhoneNo
                End If
                If strFaxNo Is Nothing Then
                    scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = strFaxNo
                End If
                If strLotUnitNo Is Nothing Then
                    scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = strLotUnitNo
                End If
                If strAddress1 Is Nothing Then
                    scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = strAddress1
                End If
                If strAddress2 Is Nothing Then
                    scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = strAddress2
                End If
                If strLockedBag Is Nothing Then
                    scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = strLockedBag
                End If
                If strPostalAddress1 Is Nothing Then
                    scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = strPostalAddress1
                End If
                If strPostalAddress2 Is Nothing Then
                    scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = strPostalAddress2
                End If
                If strEmailAddress Is Nothing Then
                    scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = strEmailAddress
                End If
                ' IsActive always has a value and is written as a bit.
                scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                ' The command is given no Transaction. On a connection that has a pending local
                ' SqlTransaction, SqlClient refuses to execute it, so a caller wanting
                ' transactional grouping cannot use this overload as written.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is not wrapped; it propagates with its original stack.
            Throw
        Catch ex As Exception
            ' The connection is left to the caller even on failure. After this exception it stays
            ' in whatever state the failed command left it, still open if it was open.
            Throw New System.ApplicationException("clsDbtbYards.Insert: Error inserting record to table ""tbYards"": " & ex.Message, ex)
        End Try

        ' Reached only when the insert did not throw, so the returned key always belongs to a row
        ' this call wrote.
        Return guidYardID

    End Function

    '''<summary>
    '''CRUD Method: Insert
    '''</summary>
    '''<param name="scConnection">Connection object.</param>
    '''<param name="guidYardID">Value for YardID in tbYards.</param>
    '''<param name="shtBranchNo">Value for BranchNo in tbYards.</param>
    '''<param name="strBranchName">Value for BranchName in tbYards.</param>
    '''<param name="strCompanyName">Value for CompanyName in tbYards.</param>
    '''<param name="strBranchType">Value for BranchType in tbYards.</param>
    '''<param name="strRegionName">Value for RegionName in tbYards.</param>
    '''<param name="strStateName">Value for StateName in tbYards.</param>
    '''<param name="strPhoneNo">Value for PhoneNo in tbYards.</param>
    '''<param name="strFaxNo">Value for FaxNo in tbYards.</param>
    '''<param name="strLotUnitNo">Value for LotUnitNo in tbYards.</param>
    '''<param name="strAddress1">Value for Address1 in tbYards.</param>
    '''<param name="strAddress2">Value for Address2 in tbYards.</param>
    '''<param name="strLockedBag">Value for LockedBag in tbYards.</param>
    '''<param name="strPostalAddress1">Value for PostalAddress1 in tbYards.</param>
    '''<param name="strPostalAddress2">Value for PostalAddress2 in tbYards.</param>
    '''<param name="strEmailAddress">Value for EmailAddress in tbYards.</param>
    '''<param name="blnIsActive">Value for IsActive in tbYards.</param>
    Friend Shared Sub Insert(
      ByVal scConnection As SqlClient.SqlConnection,
      ByVal guidYardID As System.Guid,
      ByVal shtBranchNo As System.Nullable(Of Int16),
      ByVal strBranchName As String,
      ByVal strCompanyName As String,
      ByVal strBranchType As String,
      ByVal strRegionName As String,
      ByVal strStateName As String,
      ByVal strPhoneNo As String,
      ByVal strFaxNo As String,
      ByVal strLotUnitNo As String,
      ByVal strAddress1 As String,
      ByVal strAddress2 As String,
      ByVal strLockedBag As String,
      ByVal strPostalAddress1 As String,
      ByVal strPostalAddress2 As String,
      ByVal strEmailAddress As String,
      ByVal blnIsActive As Boolean
      )

        ' Same statement. In this overload both the YardID and the connection come from the
        ' caller.
        Const strSQL As String = "INSERT INTO [tbYards] ([YardID], [BranchNo], [BranchName], [CompanyName], [BranchType], [RegionName], [StateName], [PhoneNo], [FaxNo], [LotUnitNo], [Address1], [Address2], [LockedBag], [PostalAddress1], [PostalAddress2], [EmailAddress], [IsActive]) " & _
                                   "VALUES (@YardID, @BranchNo, @BranchName, @CompanyName, @BranchType, @RegionName, @StateName, @PhoneNo, @FaxNo, @LotUnitNo, @Address1, @Address2, @LockedBag, @PostalAddress1, @PostalAddress2, @EmailAddress, @IsActive)"

        ' The Try wraps only the command, because the connection is neither created nor owned
        ' here.
        Try
            ' The connection must already be open. Only the command is disposed; the connection
            ' remains the caller's to close.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The caller's key is used as given. A repeated value is rejected or accepted
                ' according to the table's constraints, not by any check here.
                scCommand.Parameters.Add("@YardID", SqlDbType.UniqueIdentifier).Value = guidYardID
                ' Same Nullable(Of Int16) rule: no value gives NULL, and a value is sent as a
                ' SmallInt.
                If Not shtBranchNo.HasValue Then
                    scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchNo", SqlDbType.SmallInt).Value = shtBranchNo
                End If
                ' Nothing becomes NULL; any other string, including a blank one, is stored exactly
                ' as passed.
                If strBranchName Is Nothing Then
                    scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchName", SqlDbType.NVarChar).Value = strBranchName
                End If
                If strCompanyName Is Nothing Then
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = strCompanyName
                End If
                If strBranchType Is Nothing Then
                    scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BranchType", SqlDbType.NVarChar).Value = strBranchType
                End If
                If strRegionName Is Nothing Then
                    scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RegionName", SqlDbType.NVarChar).Value = strRegionName
                End If
                If strStateName Is Nothing Then
                    scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StateName", SqlDbType.NVarChar).Value = strStateName
                End If
                If strPhoneNo Is Nothing Then
                    scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PhoneNo", SqlDbType.NVarChar).Value = strPhoneNo
                End If
                If strFaxNo Is Nothing Then
                    scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FaxNo", SqlDbType.NVarChar).Value = strFaxNo
                End If
                If strLotUnitNo Is Nothing Then
                    scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LotUnitNo", SqlDbType.NVarChar).Value = strLotUnitNo
                End If
                If strAddress1 Is Nothing Then
                    scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Address1", SqlDbType.NVarChar).Value = strAddress1
                End If
                If strAddress2 Is Nothing Then
                    scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Address2", SqlDbType.NVarChar).Value = strAddress2
                End If
                If strLockedBag Is Nothing Then
                    scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LockedBag", SqlDbType.NVarChar).Value = strLockedBag
                End If
                If strPostalAddress1 Is Nothing Then
                    scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PostalAddress1", SqlDbType.NVarChar).Value = strPostalAddress1
                End If
                If strPostalAddress2 Is Nothing Then
                    scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PostalAddress2", SqlDbType.NVarChar).Value = strPostalAddress2
                End If
                If strEmailAddress Is Nothing Then
                    scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EmailAddress", SqlDbType.NVarChar).Value = strEmailAddress
                End If
                ' IsActive is written as 0 or 1 and never as NULL.
                scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive

                ' As in the third overload, no Transaction is assigned to the command, and the
                ' affected-row count is not checked.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is rather than wrapped.
            Throw
        Catch ex As Exception
            ' The wrapped message is the same as in the other overloads, and the original
            ' exception stays available as InnerException.
            Throw New System.ApplicationException("clsDbtbYards.Insert: Error inserting record to table ""tbYards"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Drop-down Method"

    ''' <summary>
    ''' Gets the active yards for the yard drop-down of the plant register: YardID as the value and
    ''' the yard's street address line 2 as "Street Address 2", sorted by that address.
    ''' </summary>
    ''' <returns>An untyped DataTable with the columns YardID and "Street Address 2".</returns>
    Friend Shared Function GetYards() As DataTable

        ' Because of the alias, the second column of the returned table is named "Street Address
        ' 2", not Address2, so callers must bind to that name. In SQL Server ascending order, rows
        ' whose Address2 is NULL sort before all others.
        Const strSQL As String = "SELECT [YardID], [Address2] AS [Street Address 2] FROM [tbYards] " & _
                                 "WHERE [IsActive] = @IsActive ORDER BY [Address2] ASC"

        ' This is assigned only inside the Try. If Fill throws, the exception leaves the method
        ' before the Return, so a caller never receives an unassigned table.
        Dim dtYards As DataTable

        ' Failures are handled as in the Insert overloads: a thread abort passes through, and
        ' anything else is wrapped.
        Try
            ' GetYards owns its connection, built from the same shared connection string, and the
            ' Using block closes it even when the query fails.
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' The filter value is passed as a bit parameter rather than written into the
                    ' SQL text. Only rows with IsActive = 1 are returned, so yards inserted with
                    ' False never appear.
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = True
                    ' The adapter runs the SELECT through the command, so the command's parameter
                    ' applies to the query.
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' The DataTable is named after the source table. Its columns are created
                        ' by Fill from the query's result schema.
                        dtYards = New DataTable("tbYards")
                        ' If no active yards exist, the table comes back with its two columns and
                        ' no rows, not as Nothing.
                        sdaAdapter.Fill(dtYards)
                    End Using
                End Using
                ' Closes on the success path only; on failure the Using block disposes the
                ' connection instead.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown without wrapping.
            Throw
        Catch ex As Exception
            ' The message prefix names GetYards and the table, and the original exception is kept
            ' as InnerException.
            Throw New System.ApplicationException("clsDbtbYards.GetYards: Error retrieving data from table ""tbYards"": " & ex.Message, ex)
        End Try

        ' The table is returned disconnected from the database, since its connection was closed
        ' above, so callers can hold or bind it after this method has finished.
        Return dtYards

    End Function
#End Region

End Class
