' Writes one new job row into the tbJobs table through three Insert overloads that share the same
' 21-column INSERT statement and the same parameter-binding rules. The first overload creates a
' JobID itself, opens its own connection from g_strConnectionString and returns the new id. The
' second does the same but stores an id the caller supplies and returns nothing. The third
' generates the id but runs on a connection the caller passes in and leaves open. In every
' overload a Nothing string or an empty Nullable becomes a database NULL, and any failure other
' than a thread abort reaches the caller as an ApplicationException wrapping the original error.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbtbJobs
    '''<summary>
    '''Insert record into table "tbJobs"
    '''</summary>
    Friend Shared Function Insert( _
        ByVal strJobCode As String, _
        ByVal strJobName As String, _
        ByVal strTenderNumber As String, _
        ByVal strRegionName As String, _
        ByVal strStateName As String, _
        ByVal strAddress1 As String, _
        ByVal strAddress2 As String, _
        ByVal strNorthing As String, _
        ByVal strEasting As String, _
        ByVal strSalesManager As String, _
        ByVal strProjectManager As String, _
        ByVal strClientName As String, _
        ByVal strProductType As String, _
        ByVal strJobStatus As String, _
        ByVal blnIsLock As Boolean, _
        ByVal blnIsActive As Boolean?, _
        ByVal guidCreatedBy As Guid?, _
        ByVal dtCreatedDate As DateTime?, _
        ByVal guidModifiedBy As Guid?, _
        ByVal dtModifiedDate As DateTime? _
        ) As Guid
        ' The whole body sits in one Try so that a failure at any step, from opening the
        ' connection to running the statement, goes through the same two handlers at the end, and
        ' the id is returned only after the insert has run without error.
        Try
            ' The column list and the VALUES list must stay in the same order and length, 21
            ' entries each, because SQL pairs them by position. The @names are matched to the
            ' parameters added below by name, so the Add calls may come in any order as long as
            ' each name is spelled exactly as here. Adding a column means changing both lists, the
            ' method's parameter list and one Add block.
            Dim strSQL As String =
                "INSERT INTO [tbJobs] " & _
                "([JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate]) " & _
                "VALUES (@JobID, @JobCode, @JobName, @TenderNumber, @RegionName, @StateName, @Address1, @Address2, @Northing, @Easting, @SalesManager, @ProjectManager, @ClientName, @ProductType, @JobStatus, @IsLock, @IsActive, @CreatedBy, @CreatedDate, @ModifiedBy, @ModifiedDate)"

            ' The id is made on the client before the connection opens, so nothing has to be read
            ' back from the table. For example, if Guid.NewGuid yields some value g, that same g
            ' is bound to @JobID and becomes the function result.
            Dim guidJobID As Guid = Guid.NewGuid
            ' This overload owns its connection: it builds one from the shared connection string,
            ' and the Using block disposes it on every exit path, so a failed insert does not
            ' leave the connection open.
            Using scConnection As New SqlConnection(g_strConnectionString)
                ' Open must come before ExecuteNonQuery, which throws on a closed connection. An
                ' open failure, such as an unreachable server, is caught below and wrapped like
                ' any other error.
                scConnection.Open()
                ' The command has its own Using and is disposed before the connection is closed.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' JobID is the only value that can never be NULL here, because it is a
                    ' non-nullable Guid generated just above.
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                    ' Each string column follows the same rule. Only a Nothing reference is sent
                    ' as DBNull.Value, because SqlClient does not turn a Nothing parameter value
                    ' into SQL NULL by itself. Any other string, empty ones included, is stored
                    ' exactly as given.
                    If strJobCode Is Nothing Then
                        scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' NVarChar is given without a size, so SqlClient sizes the parameter from
                        ' the length of the value being sent.
                        scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = strJobCode
                    End If
                    If strJobName Is Nothing Then
                        scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = strJobName
                    End If
                    If strTenderNumber Is Nothing Then
                        scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = strTenderNumber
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
                    ' Northing and Easting are bound as text, not numbers, so whatever format the
                    ' caller passes reaches the table unchanged, with no parsing or rounding here.
                    If strNorthing Is Nothing Then
                        scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = strNorthing
                    End If
                    If strEasting Is Nothing Then
                        scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = strEasting
                    End If
                    If strSalesManager Is Nothing Then
                        scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = strSalesManager
                    End If
                    If strProjectManager Is Nothing Then
                        scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = strProjectManager
                    End If
                    If strClientName Is Nothing Then
                        scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = strClientName
                    End If
                    If strProductType Is Nothing Then
                        scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = strProductType
                    End If
                    ' JobStatus is free text as well; no set of allowed values is checked before
                    ' the insert.
                    If strJobStatus Is Nothing Then
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                    End If
                    ' IsLock is a plain Boolean, so it is always sent as a bit: 1 for True and 0
                    ' for False. This column can never be set to NULL through this method.
                    scCommand.Parameters.Add("@IsLock", SqlDbType.Bit).Value = blnIsLock
                    ' The Nullable parameters are tested with HasValue instead of Is Nothing. An
                    ' empty Boolean? goes in as NULL, while a filled one is boxed to its
                    ' underlying value when assigned to Value. For example, blnIsActive = Nothing
                    ' stores NULL and blnIsActive = False stores 0.
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    ' The audit fields are all optional and are passed through unchanged. The
                    ' method never fills CreatedBy or CreatedDate itself, so a caller that leaves
                    ' them empty gets NULL in those columns.
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    ' Both date fields are bound as SqlDbType.DateTime, so a value outside the
                    ' range that type accepts is rejected by SqlClient and surfaces as the wrapped
                    ' exception below.
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If
                    ' The statement runs once, and its affected-row count is ignored. Success is
                    ' signalled only by the absence of an exception.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close is explicit here, but End Using would close the connection anyway. On an
                ' exception this line is skipped, and disposal does the closing instead.
                scConnection.Close()
            End Using
            ' This line is reached only after ExecuteNonQuery has returned, so the caller never
            ' receives an id for a row that failed to insert.
            Return guidJobID
        Catch tException As ThreadAbortException
            ' A thread abort is rethrown with a bare Throw so it keeps its own type and stack
            ' trace instead of being wrapped. This handler must stay before the general Exception
            ' handler, or that handler would catch it first.
            Throw
        Catch exc As Exception
            ' Every other error becomes an ApplicationException whose message names the method and
            ' table and appends the original message. The original is kept as InnerException, so
            ' callers that need SqlException details must look there.
            Throw New ApplicationException("clsDbtbJobs.Insert: Error inserting record to table ""tbJobs"": " & exc.Message, exc)
        End Try
    End Function

    '''<summary>
    '''Insert record into table "tbJobs" by providing value of GUID
    '''</summary>
    Friend Shared Sub Insert( _
        ByVal guidJobID As Guid, _
        ByVal strJobCode As String, _
        ByVal strJobName As String, _
        ByVal strTenderNumber As String, _
        ByVal strRegionName As String, _
        ByVal strStateName As String, _
        ByVal strAddress1 As String, _
        ByVal strAddress2 As String, _
        ByVal strNorthing As String, _
        ByVal strEasting As String, _
        ByVal strSalesManager As String, _
        ByVal strProjectManager As String, _
        ByVal strClientName As String, _
        ByVal strProductType As String, _
        ByVal strJobStatus As String, _
        ByVal blnIsLock As Boolean, _
        ByVal blnIsActive As Boolean?, _
        ByVal guidCreatedBy As Guid?, _
        ByVal dtCreatedDate As DateTime?, _
        ByVal guidModifiedBy As Guid?, _
        ByVal dtModifiedDate As DateTime? _
        )
        ' Follows the same steps as the first Insert, except that the caller chooses JobID and
        ' nothing is returned. This suits callers that must know the id before the row exists.
        Try
            ' This is the same statement as in the other overloads, written as one literal. All
            ' three copies must be kept in step when columns change.
            Dim strSQL As String = "INSERT INTO [tbJobs] ([JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate]) VALUES (@JobID, @JobCode, @JobName, @TenderNumber, @RegionName, @StateName, @Address1, @Address2, @Northing, @Easting, @SalesManager, @ProjectManager, @ClientName, @ProductType, @JobStatus, @IsLock, @IsActive, @CreatedBy, @CreatedDate, @ModifiedBy, @ModifiedDate)"
            ' Like the first overload, this one opens and disposes its own connection from the
            ' shared connection string.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The supplied id is stored as given, and nothing here checks whether it is
                    ' already in use. Whether a repeated id is refused depends on the table, and a
                    ' refusal comes back as the wrapped exception below.
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                    ' String columns follow the same rule as the first overload: Nothing becomes
                    ' NULL, and any other string is stored as passed.
                    If strJobCode Is Nothing Then
                        scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = strJobCode
                    End If
                    If strJobName Is Nothing Then
                        scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = strJobName
                    End If
                    If strTenderNumber Is Nothing Then
                        scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = strTenderNumber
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
                    If strNorthing Is Nothing Then
                        scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = strNorthing
                    End If
                    If strEasting Is Nothing Then
                        scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = strEasting
                    End If
                    If strSalesManager Is Nothing Then
                        scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = strSalesManager
                    End If
                    If strProjectManager Is Nothing Then
                        scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = strProjectManager
                    End If
                    If strClientName Is Nothing Then
                        scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = strClientName
                    End If
                    If strProductType Is Nothing Then
                        scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = strProductType
                    End If
                    If strJobStatus Is Nothing Then
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                    End If
                    ' IsLock again always gets 0 or 1 and never NULL.
                    scCommand.Parameters.Add("@IsLock", SqlDbType.Bit).Value = blnIsLock
                    ' Empty Nullable values become NULL, and filled ones are boxed to their plain
                    ' values, exactly as in the first overload.
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If
                    ' Success is again shown only by the lack of an exception; the caller already
                    ' holds the id it passed in.
                    scCommand.ExecuteNonQuery()
                End Using
                ' This explicit close runs before the Using disposal. It is skipped on error, and
                ' disposal then closes the connection instead.
                scConnection.Close()
            End Using
        Catch tException As ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the first overload.
            Throw
        Catch exc As Exception
            ' The message text is identical to the other overloads, so the message alone does not
            ' tell which Insert overload failed.
            Throw New ApplicationException("clsDbtbJobs.Insert: Error inserting record to table ""tbJobs"": " & exc.Message, exc)
        End Try
    End Sub

    '''<summary>
    '''Insert record into table "tbJobs"
    '''</summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strJobCode As String, _
        ByVal strJobName As String, _
        ByVal strTenderNumber As String, _
        ByVal strRegionName As String, _
        ByVal strStateName As String, _
        ByVal strAddress1 As String, _
        ByVal strAddress2 As String, _
        ByVal strNorthing As String, _
        ByVal strEasting As String, _
        ByVal strSalesManager As String, _
        ByVal strProjectManager As String, _
        ByVal strClientName As String, _
        ByVal strProductType As String, _
        ByVal strJobStatus As String, _
        ByVal blnIsLock As Boolean, _
        ByVal blnIsActive As Boolean?, _
        ByVal guidCreatedBy As Guid?, _
        ByVal dtCreatedDate As DateTime?, _
        ByVal guidModifiedBy As Guid?, _
        ByVal dtModifiedDate As DateTime? _
        ) As Guid
        ' This overload works on a connection owned by the caller and never opens, closes or
        ' disposes scConnection. The caller must pass a connection that is already open and
        ' remains responsible for closing it, which lets several inserts share one connection.
        Try
            ' This is the third copy of the same INSERT text; keep it identical to the other two.
            Dim strSQL As String = _
                "INSERT INTO [tbJobs] " & _
                "([JobID], [JobCode], [JobName], [TenderNumber], [RegionName], [StateName], [Address1], [Address2], [Northing], [Easting], [SalesManager], [ProjectManager], [ClientName], [ProductType], [JobStatus], [IsLock], [IsActive], [CreatedBy], [CreatedDate], [ModifiedBy], [ModifiedDate]) " & _
                "VALUES (@JobID, @JobCode, @JobName, @TenderNumber, @RegionName, @StateName, @Address1, @Address2, @Northing, @Easting, @SalesManager, @ProjectManager, @ClientName, @ProductType, @JobStatus, @IsLock, @IsActive, @CreatedBy, @CreatedDate, @ModifiedBy, @ModifiedDate)"
            ' As in the first overload, the id is made before anything is sent and is returned
            ' only on success.
            Dim guidJobID As Guid = Guid.NewGuid
            ' Only the command is disposed when this Using ends; scConnection is left as the
            ' caller passed it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The binding rules match the other overloads: JobID is always set, and the
                ' remaining values follow the Nothing and HasValue checks below.
                scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                ' A Nothing string becomes NULL, and any other string, including an empty one, is
                ' stored unchanged.
                If strJobCode Is Nothing Then
                    scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobCode", SqlDbType.NVarChar).Value = strJobCode
                End If
                If strJobName Is Nothing Then
                    scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobName", SqlDbType.NVarChar).Value = strJobName
                End If
                If strTenderNumber Is Nothing Then
                    scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TenderNumber", SqlDbType.NVarChar).Value = strTenderNumber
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
                If strNorthing Is Nothing Then
                    scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Northing", SqlDbType.NVarChar).Value = strNorthing
                End If
                If strEasting Is Nothing Then
                    scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Easting", SqlDbType.NVarChar).Value = strEasting
                End If
                If strSalesManager Is Nothing Then
                    scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SalesManager", SqlDbType.NVarChar).Value = strSalesManager
                End If
                If strProjectManager Is Nothing Then
                    scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProjectManager", SqlDbType.NVarChar).Value = strProjectManager
                End If
                If strClientName Is Nothing Then
                    scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ClientName", SqlDbType.NVarChar).Value = strClientName
                End If
                If strProductType Is Nothing Then
                    scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ProductType", SqlDbType.NVarChar).Value = strProductType
                End If
                If strJobStatus Is Nothing Then
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                End If
                ' IsLock is always sent as 0 or 1 and can never be NULL.
                scCommand.Parameters.Add("@IsLock", SqlDbType.Bit).Value = blnIsLock
                ' Empty Nullable values become NULL; filled ones are boxed to their plain values.
                If Not blnIsActive.HasValue Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If Not guidCreatedBy.HasValue Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If
                ' If scConnection is closed or Nothing, this call throws, and the error reaches
                ' the caller as the wrapped ApplicationException.
                scCommand.ExecuteNonQuery()
            End Using
            ' The id is returned only after the insert has succeeded, and the connection stays
            ' open for the caller's further use.
            Return guidJobID
        Catch tException As ThreadAbortException
            ' Thread aborts pass through unwrapped, keeping their original type and stack trace.
            Throw
        Catch exc As Exception
            ' The error is wrapped with the same message as the other overloads. The connection is
            ' not closed on error here, so the caller must still close or dispose it.
            Throw New ApplicationException("clsDbtbJobs.Insert: Error inserting record to table ""tbJobs"": " & exc.Message, exc)
        End Try
    End Function
End Class
