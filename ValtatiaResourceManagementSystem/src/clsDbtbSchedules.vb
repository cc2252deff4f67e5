' Writes rows of the tbSchedules table through parameterised SQL, with six Insert overloads and
' one Update. The Insert overloads vary on two axes: whether the ScheduleID is generated here with
' Guid.NewGuid and returned, or supplied by the caller; and whether the method opens its own
' connection from g_strConnectionString, uses a caller's open connection, or uses a caller's
' connection plus transaction. Every method binds the same nine column parameters in the same way,
' storing SQL NULL for a nullable argument without a value or a Nothing rig name. Nothing is
' shared between calls except the connection string, and a caller-supplied connection must already
' be open and remains the caller's to close. Any failure other than a thread abort is rethrown as
' an ApplicationException whose message names the method and table, with the original exception
' kept as the inner exception.
Partial Friend NotInheritable Class clsDbtbSchedules
    ''' <summary>
    ''' Generates the new row's key, inserts on a connection of its own and returns that key. The
    ''' Guid is returned only after ExecuteNonQuery completes; if any step fails an exception is
    ''' thrown instead, so a returned key always refers to a row this call wrote.
    ''' </summary>
    Friend Shared Function Insert _
    ( _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    ) As System.Guid
        ' The Try covers opening the connection, binding and execution, so every failure in any of
        ' them passes through the two Catch clauses below.
        Try
            ' Columns and VALUES placeholders pair up by position. Adding a column means extending
            ' both lists and binding a parameter of the same name, or SqlClient rejects the
            ' command for an undeclared parameter.
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The key is made on the client, so the caller learns it without a second query to
            ' read it back.
            Dim guidScheduleID As System.Guid = System.Guid.NewGuid
            ' The connection string is read from g_strConnectionString on every call. Using
            ' disposes the connection even when an exception leaves the block, so an error does
            ' not leave it open.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' SqlCommand does not open its connection, so Open must come before
                ' ExecuteNonQuery.
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    ' Parameters are matched by name, not by the order of these Add calls; only
                    ' the names in strQuery have to agree with them.
                    scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                    ' A Nullable without a value cannot simply be assigned: SqlClient treats a
                    ' Nothing parameter value as "not supplied" and the command fails.
                    ' DBNull.Value is bound instead so the column is stored as SQL NULL.
                    If Not guidJobStageID.HasValue Then
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        ' When HasValue is True, assigning the Nullable to the Object-typed Value
                        ' boxes the underlying Guid, so a plain uniqueidentifier is sent.
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    End If
                    ' RigID is a non-nullable Guid, so unlike JobStageID it has no NULL path and
                    ' whatever Guid is passed is bound.
                    scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                    ' Strings are tested with Is Nothing because they are reference types. A
                    ' zero-length name is not Nothing, so it is stored as given rather than as
                    ' NULL.
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        ' No Size is set, so SqlClient sizes the parameter from the string; a name
                        ' longer than the column allows fails at execution and surfaces as the
                        ' wrapped ApplicationException.
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        ' The Bit parameter sends True as 1 and False as 0.
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    ' SqlDbType.DateTime only holds 1753-01-01 through 9999-12-31. Date.MinValue
                    ' (0001-01-01) would overflow and the call would fail, so "no date" must be
                    ' passed as Nothing to reach this NULL branch.
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        ' The value is stored with the SQL datetime type's precision, which rounds
                        ' fractional seconds to steps of about 3 ms.
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If
                    ' ExecuteNonQuery's affected-row count is not used. A database error, such as
                    ' a constraint violation, is raised as a SqlException and wrapped by the Catch
                    ' below.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close runs only on success; on the error path the enclosing Using still disposes
                ' the connection.
                scConnection.Close()
            End Using

            ' The key is returned after the Using block, so the connection is released before the
            ' caller receives it.
            Return guidScheduleID
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is caught first and rethrown unchanged so the general clause below
            ' does not wrap it. Catch clauses are tried in order, so this one must stay above the
            ' System.Exception clause.
            Throw
        Catch ex As System.Exception
            ' The message is the fixed prefix followed by ex.Message; for example an inner message
            ' "Timeout expired." gives "clsDbtbSchedules.Insert: Error inserting record to table
            ' "tbSchedules": Timeout expired.". The original exception stays reachable through
            ' InnerException.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row under a key chosen by the caller, on a connection of its own. This suits
    ''' callers that need the key before the row exists; the key is bound as given without any
    ''' check, so a rejection by the database arrives as the wrapped ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert _
    ( _
        ByVal guidScheduleID As System.Guid, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    )
        Try
            ' The statement text is identical in all six Insert overloads, so a row has the same
            ' shape whichever overload wrote it.
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The row is written on a separate connection in autocommit mode, so it is committed
            ' on its own and a SqlTransaction on another connection cannot roll it back.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    ' The caller's Guid is bound as the key exactly as passed.
                    scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                    If Not guidJobStageID.HasValue Then
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    End If
                    scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                    ' Only Nothing becomes NULL here; any other string, including a zero-length
                    ' one, is stored as is.
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If
                    ' A single row is inserted; the affected-row count is ignored.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Reached only when the insert succeeded; failures skip to the Catch while the
                ' Using still disposes the connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown before the general clause so a thread abort keeps its own type.
            Throw
        Catch ex As System.Exception
            ' Uses the same message prefix as every other Insert overload, so the stack trace
            ' rather than the message tells the overloads apart.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Generates a key and inserts on a connection supplied by the caller. The connection must
    ''' already be open, and this method never opens, closes or disposes it. If the connection has a
    ''' pending local transaction, a command without that transaction fails, so that case needs the
    ''' transaction overload instead.
    ''' </summary>
    Friend Shared Function Insert _
    ( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    ) As System.Guid
        Try
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The key exists before the statement runs, but it is only returned if the insert
            ' succeeds.
            Dim guidScheduleID As System.Guid = System.Guid.NewGuid
            ' Only the command is inside a Using. The connection stays open for the caller's next
            ' statements, for example several inserts in a row on one connection.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                If Not guidJobStageID.HasValue Then
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If
                scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If Not blnIsActive.HasValue Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If Not guidCreatedBy.HasValue Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If
                ' Without a transaction, the row is committed as soon as this statement completes.
                scCommand.ExecuteNonQuery()
            End Using

            ' No connection cleanup happens here; the caller keeps that responsibility.
            Return guidScheduleID
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As System.Exception
            ' Any other error, including one from a closed or broken caller connection, is wrapped
            ' with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts under a caller-chosen key on the caller's already open connection, without a
    ''' transaction. The caller owns the connection before and after the call.
    ''' </summary>
    Friend Shared Sub Insert _
    ( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal guidScheduleID As System.Guid, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    )
        Try
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The two-argument constructor leaves the command's Transaction unset, so this
            ' overload cannot be used while the connection has an open local transaction.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                ' The key is bound exactly as passed, with no check here.
                scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                If Not guidJobStageID.HasValue Then
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If
                scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If Not blnIsActive.HasValue Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If Not guidCreatedBy.HasValue Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If
                ' The row is committed immediately in autocommit mode; there is nothing for the
                ' caller to roll back.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown ahead of the general clause.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped; the caller's connection is not closed on this path
            ' either.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Generates a key and inserts inside the caller's transaction on the caller's connection. The
    ''' transaction must belong to scConnection or SqlClient refuses to execute. The returned key
    ''' names a row that becomes permanent only if the caller commits; after a rollback it refers to
    ''' nothing. On failure this method does not roll back, leaving that choice to the caller.
    ''' </summary>
    Friend Shared Function Insert _
    ( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    ) As System.Guid
        Try
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The key is made before execution, so it can be used for related inserts in the same
            ' transaction once this call returns.
            Dim guidScheduleID As System.Guid = System.Guid.NewGuid
            ' The three-argument constructor sets Transaction, which makes the statement run
            ' inside the caller's transaction.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                If Not guidJobStageID.HasValue Then
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If
                scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If Not blnIsActive.HasValue Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If Not guidCreatedBy.HasValue Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If
                ' The insert is part of the caller's transaction, so its effect is undone if the
                ' caller rolls back.
                scCommand.ExecuteNonQuery()
            End Using

            ' Returned while the transaction is still open; the caller decides whether the row
            ' survives.
            Return guidScheduleID
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unwrapped.
            Throw
        Catch ex As System.Exception
            ' Other errors are wrapped; the transaction is left as it is for the caller to commit
            ' or roll back.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts under a caller-chosen key inside the caller's transaction, combining the two
    ''' caller-controlled choices: both the key and the commit are decided outside this method.
    ''' </summary>
    Friend Shared Sub Insert _
    ( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidScheduleID As System.Guid, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    )
        Try
            Dim strQuery As String = "INSERT INTO [tbSchedules] ([ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@ScheduleID, @JobStageID, @RigID, @RigName, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The command is enlisted in stTransaction; the connection and transaction are used
            ' but neither disposed nor ended here.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                ' A duplicate or otherwise rejected key fails only this statement; rolling back is
                ' left to the caller.
                scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                If Not guidJobStageID.HasValue Then
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If
                scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If Not blnIsActive.HasValue Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If Not guidCreatedBy.HasValue Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If
                ' Whether the row persists depends on the caller's later Commit or Rollback.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown ahead of the general clause.
            Throw
        Catch ex As System.Exception
            ' Other errors are wrapped with the Insert prefix; the transaction stays open for the
            ' caller.
            Throw New System.ApplicationException("clsDbtbSchedules.Insert: Error inserting record to table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every column except ScheduleID with the arguments, on a connection of its own. A
    ''' partial change must pass the current values of the other columns back in; a Nothing argument
    ''' sets that column to NULL, and this includes CreatedBy and CreatedDate.
    ''' </summary>
    Friend Shared Sub Update _
    ( _
        ByVal guidScheduleID As System.Guid, _
        ByVal guidJobStageID As System.Nullable(Of System.Guid), _
        ByVal guidRigID As System.Guid, _
        ByVal strRigName As String, _
        ByVal blnIsActive As System.Nullable(Of System.Boolean), _
        ByVal guidCreatedBy As System.Nullable(Of System.Guid), _
        ByVal guidModifiedBy As System.Nullable(Of System.Guid), _
        ByVal dtCreatedDate As System.Nullable(Of Date), _
        ByVal dtModifiedDate As System.Nullable(Of Date) _
    )
        Try
            ' The WHERE clause matches on ScheduleID alone. If no row has that key, zero rows
            ' change and no error is raised.
            Dim strQuery As String = "UPDATE [tbSchedules] SET [JobStageID] = @JobStageID, [RigID] = @RigID, [RigName] = @RigName, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [ScheduleID] = @ScheduleID"
            ' Like the first Insert overloads, the update opens its own connection and commits on
            ' its own.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                    ' @ScheduleID appears only in the WHERE clause, so the key itself is never
                    ' changed by this statement.
                    scCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                    If Not guidJobStageID.HasValue Then
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    End If
                    ' RigID is always overwritten with the value passed, since it has no NULL
                    ' path.
                    scCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    ' Passing Nothing here clears the stored creation date, because every column
                    ' in the SET list is written.
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If
                    ' The affected-row count is discarded, so the caller cannot tell a missing key
                    ' (0 rows) from a successful update (1 row).
                    scCommand.ExecuteNonQuery()
                End Using
                ' Reached only on success; the Using disposes the connection on the error path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through without being wrapped.
            Throw
        Catch ex As System.Exception
            ' Uses the "Update" prefix and wording, so update failures can be told apart from
            ' insert failures by the message alone.
            Throw New System.ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

End Class
