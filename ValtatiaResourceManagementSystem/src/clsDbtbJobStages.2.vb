' Writes one new row into the tbJobStages table through three Insert overloads that share the same
' INSERT statement and the same parameter mapping. The overloads differ in where the JobStageID
' comes from and whether the command joins a transaction. One takes the key and no transaction,
' one makes a new Guid and returns it, and one takes both the key and a transaction. In each, an
' optional argument with no value, or a string that is Nothing, is sent as DBNull so that column
' becomes NULL. The caller owns the open connection and any transaction; these methods only
' create, run and dispose one command, and turn every failure except a thread abort into an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbtbJobStages

#Region "Insertion Code"

    ''' <summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    ''' <param name="scConnection">The connection object - it must already be connected to the database.</param>
    ''' <exception cref="System.ApplicationException">If there is an error inserting the record (exception inherits from ApplicationException).</exception>
    ''' <remarks>Auto-generated.</remarks>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
        ByVal guidJobStageID As System.Guid, ByVal guidJobID As System.Nullable(Of System.Guid), ByVal intStageNo As System.Nullable(Of Integer), ByVal strRigName As String, _
        ByVal intManpower As System.Nullable(Of Integer), ByVal intProbability As System.Nullable(Of Integer), ByVal dtStartDate As System.Nullable(Of Date), ByVal dtFinishDate As System.Nullable(Of Date), ByVal strJobStatus As String, _
        ByVal decBudgetSale As System.Nullable(Of Decimal), ByVal decBudgetMargin As System.Nullable(Of Decimal), ByVal decBudgetPercent As System.Nullable(Of Decimal), ByVal decFCSale As System.Nullable(Of Decimal), ByVal decFCMargin As System.Nullable(Of Decimal), _
        ByVal decFCPercent As System.Nullable(Of Decimal), ByVal blnIsActive As System.Nullable(Of Boolean), ByVal guidCreatedBy As System.Nullable(Of System.Guid), ByVal guidModifiedBy As System.Nullable(Of System.Guid), ByVal dtCreatedDate As System.Nullable(Of Date), ByVal dtModifiedDate As System.Nullable(Of Date))

        'Arrange for the parameters to be entered in the database as Null if needed.

        Try

            ' This overload takes the row key from the caller and runs outside any transaction.
            ' The statement names all twenty columns, so a column later added to the table needs
            ' its own column name, placeholder and parameter here, or it is left to its default or
            ' NULL. SqlClient binds parameters by name, so each @name added below must match a
            ' placeholder in this text exactly.
            Const strSQL As String = "INSERT INTO [tbJobStages] ([JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@JobStageID, @JobID, @StageNo, @RigName, @Manpower, @Probability, @StartDate, @FinishDate, @JobStatus, @BudgetSale, @BudgetMargin, @BudgetPercent, @FCSale, @FCMargin, @FCPercent, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' No transaction is set on this command. If the caller's connection has an open local
            ' transaction, SqlClient refuses to run it and the resulting InvalidOperationException
            ' is wrapped below. Using disposes the command even when ExecuteNonQuery throws, but
            ' leaves the connection open for the caller.
            Using scCommand As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection)

                ' The key is a plain Guid, not a Nullable, so it is sent as given and never as
                ' NULL.
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                ' Each Nullable argument follows the same pattern. A missing value becomes
                ' DBNull.Value, because SqlClient treats a parameter whose Value is Nothing as not
                ' supplied and fails the statement.
                If (Not guidJobID.HasValue) Then
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    ' Assigning the Nullable itself is enough: once HasValue is True, boxing
                    ' yields the plain Guid, so the parameter never holds a Nullable wrapper.
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                End If
                If (Not intStageNo.HasValue) Then
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' For example, intStageNo = 3 is boxed as Integer 3 and sent as Int 3, while
                    ' intStageNo = Nothing took the branch above and wrote NULL.
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                End If
                ' Strings are tested with Is Nothing rather than HasValue. Only Nothing becomes
                ' NULL; any other string is stored exactly as passed.
                If (strRigName Is Nothing) Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' No size is given for NVarChar, so SqlClient sizes the parameter from the
                    ' string's length. If the column is narrower than the value, the server fails
                    ' the insert and the error reaches the catch below.
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If (Not intManpower.HasValue) Then
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                End If
                ' Probability is passed through unchecked; nothing here limits its range, so a
                ' value such as 150 is written unless the table itself refuses it.
                If (Not intProbability.HasValue) Then
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                End If
                ' DateTime maps to SQL Server datetime, which starts at 1 January 1753. A Date
                ' earlier than that, such as the default New Date(), raises an overflow
                ' SqlTypeException when the command runs, which the catch wraps; Nothing is the
                ' way to store no date.
                If (Not dtStartDate.HasValue) Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                ' SQL Server datetime keeps time in steps of about 3.33 ms, so a value read back
                ' can differ slightly from the one passed here.
                If (Not dtFinishDate.HasValue) Then
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                End If
                ' As with RigName, Nothing gives NULL; no check is made on the status text.
                If (strJobStatus Is Nothing) Then
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                End If
                ' No precision or scale is set on the Decimal parameters, so SqlClient derives
                ' them from each value. The server then converts to the column's own type,
                ' rounding extra decimal places or failing with an arithmetic overflow if the
                ' value does not fit.
                If (Not decBudgetSale.HasValue) Then
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                End If
                If (Not decBudgetMargin.HasValue) Then
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                End If
                ' BudgetPercent is taken as passed; nothing here derives it from BudgetSale and
                ' BudgetMargin or checks it against them.
                If (Not decBudgetPercent.HasValue) Then
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                End If
                If (Not decFCSale.HasValue) Then
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                End If
                If (Not decFCMargin.HasValue) Then
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                End If
                ' The same holds for FCPercent, which is not derived from or checked against
                ' FCSale and FCMargin.
                If (Not decFCPercent.HasValue) Then
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                End If
                ' Bit sends True as 1 and False as 0. Only Nothing gives NULL, so an unset flag is
                ' stored as NULL rather than 0.
                If (Not blnIsActive.HasValue) Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                ' The audit fields are not filled in automatically: CreatedBy, ModifiedBy and both
                ' dates are written exactly as passed, and Nothing stores NULL.
                If (Not guidCreatedBy.HasValue) Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If (Not guidModifiedBy.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If (Not dtCreatedDate.HasValue) Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If (Not dtModifiedDate.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' The returned row count is ignored; success means only that no exception was
                ' thrown. A closed connection makes this call throw InvalidOperationException,
                ' which is wrapped like any other error.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged, before the general handler can wrap it. This
            ' catch must stay above Catch ex As Exception, because the first matching block wins.
            Throw

        Catch ex As Exception

            ' Any other failure, such as a SqlException from the server or an
            ' InvalidOperationException from the connection state, becomes an
            ' ApplicationException. Its message starts with the method and table name and its
            ' inner exception is the original, so a caller that needs the SQL error number must
            ' read InnerException.
            Throw New System.ApplicationException("clsDbtbJobStages.Insert: Error inserting record to table ""tbJobStages"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    ''' <param name="scConnection">The connection object - it must already be connected to the database.</param>
    ''' <returns>The new JobStageID.</returns>
    ''' <exception cref="System.ApplicationException">If there is an error inserting the record (exception inherits from ApplicationException).</exception>
    ''' <remarks>Auto-generated.</remarks>
    Friend Overloads Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal guidJobID As System.Nullable(Of System.Guid), ByVal intStageNo As System.Nullable(Of Integer), ByVal strRigName As String, _
        ByVal intManpower As System.Nullable(Of Integer), ByVal intProbability As System.Nullable(Of Integer), ByVal dtStartDate As System.Nullable(Of Date), ByVal dtFinishDate As System.Nullable(Of Date), ByVal strJobStatus As String, _
        ByVal decBudgetSale As System.Nullable(Of Decimal), ByVal decBudgetMargin As System.Nullable(Of Decimal), ByVal decBudgetPercent As System.Nullable(Of Decimal), ByVal decFCSale As System.Nullable(Of Decimal), ByVal decFCMargin As System.Nullable(Of Decimal), _
        ByVal decFCPercent As System.Nullable(Of Decimal), ByVal blnIsActive As System.Nullable(Of Boolean), ByVal guidCreatedBy As System.Nullable(Of System.Guid), ByVal guidModifiedBy As System.Nullable(Of System.Guid), ByVal dtCreatedDate As System.Nullable(Of Date), ByVal dtModifiedDate As System.Nullable(Of Date)) As System.Guid

        'Arrange for the parameters to be entered in the database as Null if needed.

        Dim guidJobStageID As System.Guid

        ' This overload creates the key itself and returns it, so the caller learns the new
        ' JobStageID without reading the row back. The Guid is declared outside the Try so it is
        ' still in scope for the Return after End Try.
        Try

            Const strSQL As String = "INSERT INTO [tbJobStages] ([JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@JobStageID, @JobID, @StageNo, @RigName, @Manpower, @Probability, @StartDate, @FinishDate, @JobStatus, @BudgetSale, @BudgetMargin, @BudgetPercent, @FCSale, @FCMargin, @FCPercent, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' The key is made on the client before the command exists. If anything below throws,
            ' the Catch rethrows and the Guid is never returned, so a caller only sees keys whose
            ' insert ran. If the caller later rolls back the transaction, the returned key names
            ' no row.
            guidJobStageID = System.Guid.NewGuid
            ' Passing stTransaction enlists the command in the caller's transaction; it must
            ' belong to scConnection or SqlClient throws. Nothing runs the command outside any
            ' transaction, as in the first overload. Committing or rolling back is left to the
            ' caller.
            Using scCommand As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The generated key is bound here, so the value written and the value returned are
                ' the same Guid.
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                ' From here on the mapping is identical to the first overload, field for field. A
                ' change to one column's handling has to be made in all three copies, or the
                ' overloads will write the same input differently.
                If (Not guidJobID.HasValue) Then
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                End If
                If (Not intStageNo.HasValue) Then
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                End If
                If (strRigName Is Nothing) Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If (Not intManpower.HasValue) Then
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                End If
                If (Not intProbability.HasValue) Then
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                End If
                ' As in the first overload, a Date before 1753 fails when the command runs, and
                ' the failure ends in the catch below rather than in a partial row.
                If (Not dtStartDate.HasValue) Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If (Not dtFinishDate.HasValue) Then
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                End If
                If (strJobStatus Is Nothing) Then
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                End If
                If (Not decBudgetSale.HasValue) Then
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                End If
                If (Not decBudgetMargin.HasValue) Then
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                End If
                If (Not decBudgetPercent.HasValue) Then
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                End If
                If (Not decFCSale.HasValue) Then
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                End If
                If (Not decFCMargin.HasValue) Then
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                End If
                If (Not decFCPercent.HasValue) Then
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                End If
                If (Not blnIsActive.HasValue) Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If (Not guidCreatedBy.HasValue) Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If (Not guidModifiedBy.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If (Not dtCreatedDate.HasValue) Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If (Not dtModifiedDate.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' The command runs inside the caller's transaction, so the row becomes permanent
                ' only when the caller commits.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Same ordering as the first overload: a thread abort passes through unwrapped.
            Throw

        Catch ex As Exception

            ' The message names Insert for every overload, so it does not tell which one failed.
            ' Nothing is rolled back here; after this exception the caller still owns
            ' stTransaction and decides whether to roll it back.
            Throw New System.ApplicationException("clsDbtbJobStages.Insert: Error inserting record to table ""tbJobStages"": " & ex.Message, ex)

        End Try

        ' Return the Unique Identifier of the record that was created

        Return guidJobStageID

    End Function

    ''' <summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    ''' <param name="scConnection">The connection object - it must already be connected to the database.</param>
    ''' <param name="guidJobStageID">The value for the JobStageID field.</param>
    ''' <exception cref="System.ApplicationException">If there is an error inserting the record (exception inherits from ApplicationException).</exception>
    ''' <remarks>Auto-generated.</remarks>
    Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal guidJobStageID As System.Guid, ByVal guidJobID As System.Nullable(Of System.Guid), ByVal intStageNo As System.Nullable(Of Integer), ByVal strRigName As String, _
        ByVal intManpower As System.Nullable(Of Integer), ByVal intProbability As System.Nullable(Of Integer), ByVal dtStartDate As System.Nullable(Of Date), ByVal dtFinishDate As System.Nullable(Of Date), ByVal strJobStatus As String, _
        ByVal decBudgetSale As System.Nullable(Of Decimal), ByVal decBudgetMargin As System.Nullable(Of Decimal), ByVal decBudgetPercent As System.Nullable(Of Decimal), ByVal decFCSale As System.Nullable(Of Decimal), ByVal decFCMargin As System.Nullable(Of Decimal), _
        ByVal decFCPercent As System.Nullable(Of Decimal), ByVal blnIsActive As System.Nullable(Of Boolean), ByVal guidCreatedBy As System.Nullable(Of System.Guid), ByVal guidModifiedBy As System.Nullable(Of System.Guid), ByVal dtCreatedDate As System.Nullable(Of Date), ByVal dtModifiedDate As System.Nullable(Of Date))

        'Arrange for the parameters to be entered in the database as Null if needed.

        Try

            ' This overload combines the other two: the caller supplies both the key and the
            ' transaction. It lets the caller fix the key before the insert, where the second
            ' overload chooses it.
            Const strSQL As String = "INSERT INTO [tbJobStages] ([JobStageID], [JobID], [StageNo], [RigName], [Manpower], [Probability], [StartDate], [FinishDate], [JobStatus], [BudgetSale], [BudgetMargin], [BudgetPercent], [FCSale], [FCMargin], [FCPercent], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate]) VALUES (@JobStageID, @JobID, @StageNo, @RigName, @Manpower, @Probability, @StartDate, @FinishDate, @JobStatus, @BudgetSale, @BudgetMargin, @BudgetPercent, @FCSale, @FCMargin, @FCPercent, @IsActive, @CreatedBy, @ModifiedBy, @CreatedDate, @ModifiedDate)"
            ' Same enlistment rules as the second overload: stTransaction must belong to
            ' scConnection, and Nothing runs the command outside a transaction.
            Using scCommand As SqlClient.SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The caller's key is written as given. Nothing here checks that it is new, so a
                ' key already in the table reaches the server, and any rejection comes back
                ' through the catch below.
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                If (Not guidJobID.HasValue) Then
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                End If
                If (Not intStageNo.HasValue) Then
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                End If
                ' As in the other overloads, only a Nothing string becomes NULL; every other
                ' string is stored as passed.
                If (strRigName Is Nothing) Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If (Not intManpower.HasValue) Then
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                End If
                If (Not intProbability.HasValue) Then
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                End If
                If (Not dtStartDate.HasValue) Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If (Not dtFinishDate.HasValue) Then
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                End If
                If (strJobStatus Is Nothing) Then
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                End If
                ' Decimal values go through unchanged. With no precision or scale set here, the
                ' server's conversion to the column type decides any rounding.
                If (Not decBudgetSale.HasValue) Then
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                End If
                If (Not decBudgetMargin.HasValue) Then
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                End If
                If (Not decBudgetPercent.HasValue) Then
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                End If
                If (Not decFCSale.HasValue) Then
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                End If
                If (Not decFCMargin.HasValue) Then
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                End If
                If (Not decFCPercent.HasValue) Then
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                End If
                ' True is stored as 1, False as 0, and Nothing as NULL, matching the other two
                ' overloads.
                If (Not blnIsActive.HasValue) Then
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If
                If (Not guidCreatedBy.HasValue) Then
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If
                If (Not guidModifiedBy.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If (Not dtCreatedDate.HasValue) Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If (Not dtModifiedDate.HasValue) Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' On success the row exists under the key the caller passed, pending the caller's
                ' commit; the row count is not checked.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts bypass the wrapping, as in the other overloads.
            Throw

        Catch ex As Exception

            ' Every other error is wrapped with the shared message and the original as inner
            ' exception. The transaction is neither committed nor rolled back here.
            Throw New System.ApplicationException("clsDbtbJobStages.Insert: Error inserting record to table ""tbJobStages"": " & ex.Message, ex)

        End Try

    End Sub

#End Region ' Insertion Code

End Class
