' Writes changes to one tbJobStages row, chosen by JobStageID, through five Update overloads.
' Three overloads set all 19 data columns from typed arguments and turn each Nothing into a
' database NULL. Two take a ParamArray of SqlParameter and write only the columns those parameters
' name. The overloads also differ in how they get a connection: one of each kind opens its own
' connection from g_strConnectionString, others use an open connection the caller supplies, and
' one also runs inside the caller's SqlTransaction. All of them pass a ThreadAbortException on
' unchanged and wrap any other failure in an ApplicationException.
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbtbJobStages

#Region " Methods "

#Region " Update "

    ''' <summary>
    ''' Updates a record in the 'tbJobStages' table.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidJobStageID As Guid, ByVal guidJobID As Nullable(Of Guid), ByVal intStageNo As Nullable(Of System.Int32), ByVal strRigName As String, ByVal intManpower As Nullable(Of System.Int32), ByVal intProbability As Nullable(Of System.Int32), ByVal dtStartDate As Nullable(Of Date), ByVal dtFinishDate As Nullable(Of Date), ByVal strJobStatus As String, ByVal decBudgetSale As Nullable(Of Decimal), ByVal decBudgetMargin As Nullable(Of Decimal), ByVal decBudgetPercent As Nullable(Of Decimal), ByVal decFCSale As Nullable(Of Decimal), ByVal decFCMargin As Nullable(Of Decimal), ByVal decFCPercent As Nullable(Of Decimal), ByVal blnIsActive As Nullable(Of Boolean), ByVal guidCreatedBy As Nullable(Of Guid), ByVal guidModifiedBy As Nullable(Of Guid), ByVal dtCreatedDate As Nullable(Of Date), ByVal dtModifiedDate As Nullable(Of Date))

        ' Every data column is overwritten, so any argument passed as Nothing clears that column
        ' to NULL, CreatedBy and CreatedDate included. To keep a value, the caller must pass back
        ' the current value. To touch only some columns, use the ParamArray overload.
        Const strSQL As String = "UPDATE [tbJobStages] SET [JobID] = @JobID, [StageNo] = @StageNo, [RigName] = @RigName, [Manpower] = @Manpower, [Probability] = @Probability, [StartDate] = @StartDate, [FinishDate] = @FinishDate, [JobStatus] = @JobStatus, [BudgetSale] = @BudgetSale, [BudgetMargin] = @BudgetMargin, [BudgetPercent] = @BudgetPercent, [FCSale] = @FCSale, [FCMargin] = @FCMargin, [FCPercent] = @FCPercent, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [JobStageID] = @JobStageID"

        ' The ThreadAbortException clause comes before the general Exception clause so that an
        ' abort is rethrown as it is and is not wrapped. If the two clauses were swapped, the
        ' Exception clause would catch the abort first.
        Try
            ' This overload owns its connection: it opens a new one on each call and disposes it
            ' at the end. With no transaction, each call commits on its own as soon as the
            ' statement runs.
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The key is always bound, and the WHERE clause uses it. A JobStageID that
                    ' matches no row raises no error; the statement simply affects zero rows.
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    ' Each nullable argument goes through the same test: without a value it binds
                    ' DBNull.Value, otherwise its value with an explicit SQL type. SqlClient
                    ' matches parameters by name, so the order of these lines does not affect the
                    ' statement.
                    If Not guidJobID.HasValue Then scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                    If Not intStageNo.HasValue Then scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                    ' Only a Nothing string becomes NULL. Any other string, including an empty
                    ' one, is stored as it is given.
                    If strRigName Is Nothing Then scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    If Not intManpower.HasValue Then scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                    If Not intProbability.HasValue Then scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                    If Not dtStartDate.HasValue Then scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                    If Not dtFinishDate.HasValue Then scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                    If strJobStatus Is Nothing Then scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                    If Not decBudgetSale.HasValue Then scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                    If Not decBudgetMargin.HasValue Then scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                    If Not decBudgetPercent.HasValue Then scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                    If Not decFCSale.HasValue Then scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                    If Not decFCMargin.HasValue Then scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                    If Not decFCPercent.HasValue Then scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                    If Not blnIsActive.HasValue Then scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value Else scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    If Not guidCreatedBy.HasValue Then scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    If Not guidModifiedBy.HasValue Then scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    If Not dtCreatedDate.HasValue Then scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    If Not dtModifiedDate.HasValue Then scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate

                    ' The rows-affected count that ExecuteNonQuery returns is thrown away, so
                    ' callers cannot tell an updated row from a missing one.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close runs only on success. If an exception skips it, the enclosing
                ' Using still disposes the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            '+++IGNORE+++
            'Do nothing - let the thread be aborted
            'This will be thrown when the screen closes.
            '+++IGNORE+++
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is added to the
            ' new text. Callers therefore catch ApplicationException for server and connection
            ' errors and can still reach the underlying SqlException.
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the 'tbJobStages' table.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidJobStageID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds one "[Column] = @Column" entry per supplied parameter. The SET list therefore
        ' holds exactly the columns the caller passed, in the order passed. With no parameters the
        ' list is empty and the resulting statement cannot run, so callers must supply at least
        ' one.
        Dim lstrParamDefs As New List(Of String)
        For Each spParam As SqlParameter In aspParams
            ' The parameter name is used twice, once as the placeholder and once, without its "@",
            ' as the column name. A name without the prefix is rejected here, before any
            ' connection is opened. This exception is raised outside the Try, so it is not wrapped
            ' a second time.
            If Not spParam.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' For example, "@RigName" becomes "[RigName] = @RigName". TrimStart removes every
            ' leading "@", so the text after the prefix must match a tbJobStages column name
            ' exactly, or the server rejects the statement.
            lstrParamDefs.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next

        ' With "@RigName" and "@Manpower" passed, this gives "UPDATE [tbJobStages] SET [RigName] =
        ' @RigName, [Manpower] = @Manpower WHERE [JobStageID] = @JobStageID". Values travel only
        ' as bound parameters.
        Dim strSQL As String = "UPDATE [tbJobStages] SET " & String.Join(", ", lstrParamDefs.ToArray) & " WHERE [JobStageID] = @JobStageID"

        Try
            Using scConnection As New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The key parameter is added by the method itself, so the row is chosen only
                    ' by guidJobStageID. Callers should not also pass an @JobStageID parameter in
                    ' aspParams.
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    ' The caller's SqlParameter objects are attached to this command's collection
                    ' as they are. Their types and values, including DBNull.Value for NULL, are
                    ' whatever the caller set.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            '+++IGNORE+++
            'Do nothing - let the thread be aborted
            'This will be thrown when the screen closes.
            '+++IGNORE+++
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the 'tbJobStages' table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJobStageID As Guid, ByVal guidJobID As Nullable(Of Guid), ByVal intStageNo As Nullable(Of System.Int32), ByVal strRigName As String, ByVal intManpower As Nullable(Of System.Int32), ByVal intProbability As Nullable(Of System.Int32), ByVal dtStartDate As Nullable(Of Date), ByVal dtFinishDate As Nullable(Of Date), ByVal strJobStatus As String, ByVal decBudgetSale As Nullable(Of Decimal), ByVal decBudgetMargin As Nullable(Of Decimal), ByVal decBudgetPercent As Nullable(Of Decimal), ByVal decFCSale As Nullable(Of Decimal), ByVal decFCMargin As Nullable(Of Decimal), ByVal decFCPercent As Nullable(Of Decimal), ByVal blnIsActive As Nullable(Of Boolean), ByVal guidCreatedBy As Nullable(Of Guid), ByVal guidModifiedBy As Nullable(Of Guid), ByVal dtCreatedDate As Nullable(Of Date), ByVal dtModifiedDate As Nullable(Of Date))

        ' The same full-overwrite statement as the first overload, but run on a connection
        ' supplied by the caller.
        Const strSQL As String = "UPDATE [tbJobStages] SET [JobID] = @JobID, [StageNo] = @StageNo, [RigName] = @RigName, [Manpower] = @Manpower, [Probability] = @Probability, [StartDate] = @StartDate, [FinishDate] = @FinishDate, [JobStatus] = @JobStatus, [BudgetSale] = @BudgetSale, [BudgetMargin] = @BudgetMargin, [BudgetPercent] = @BudgetPercent, [FCSale] = @FCSale, [FCMargin] = @FCMargin, [FCPercent] = @FCPercent, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [JobStageID] = @JobStageID"

        Try
            ' The connection must already be open. This method neither opens nor closes it, so the
            ' caller keeps ownership. No transaction is assigned here, so if the connection has a
            ' pending local transaction, SqlClient refuses to run the command. Use the transaction
            ' overload in that case.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                If Not guidJobID.HasValue Then scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                If Not intStageNo.HasValue Then scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                If strRigName Is Nothing Then scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                If Not intManpower.HasValue Then scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                If Not intProbability.HasValue Then scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                If Not dtStartDate.HasValue Then scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                If Not dtFinishDate.HasValue Then scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                If strJobStatus Is Nothing Then scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                If Not decBudgetSale.HasValue Then scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                If Not decBudgetMargin.HasValue Then scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                If Not decBudgetPercent.HasValue Then scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                If Not decFCSale.HasValue Then scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                If Not decFCMargin.HasValue Then scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                If Not decFCPercent.HasValue Then scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                If Not blnIsActive.HasValue Then scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value Else scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                If Not guidCreatedBy.HasValue Then scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                If Not guidModifiedBy.HasValue Then scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                If Not dtCreatedDate.HasValue Then scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                If Not dtModifiedDate.HasValue Then scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate

                ' The connection stays open when the method returns, success or failure, for the
                ' caller's next command.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            '+++IGNORE+++
            'Do nothing - let the thread be aborted
            'This will be thrown when the screen closes.
            '+++IGNORE+++
            Throw
        Catch ex As Exception
            ' Wrapping works as in the other overloads. The caller's connection is left open and
            ' in the caller's hands even after an error.
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the 'tbJobStages' table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJobStageID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' SET clause construction matches the ParamArray overload above: each name needs the "@"
        ' prefix and must name a real column, and at least one parameter is required.
        Dim lstrParamDefs As New List(Of String)
        For Each spParam As SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstrParamDefs.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        Next

        ' The key placeholder is fixed text. Only the SET portion changes with the supplied
        ' parameters.
        Dim strSQL As String = "UPDATE [tbJobStages] SET " & String.Join(", ", lstrParamDefs.ToArray) & " WHERE [JobStageID] = @JobStageID"

        Try
            ' Runs on the caller's open connection without a transaction, so the same ownership
            ' rule and pending-transaction limit apply as in the connection-only full overload.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                ' Parameter order does not matter, because SqlClient binds each placeholder in the
                ' built text by name.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            '+++IGNORE+++
            'Do nothing - let the thread be aborted
            'This will be thrown when the screen closes.
            '+++IGNORE+++
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the 'tbJobStages' table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJobStageID As Guid, ByVal guidJobID As Nullable(Of Guid), ByVal intStageNo As Nullable(Of System.Int32), ByVal strRigName As String, ByVal intManpower As Nullable(Of System.Int32), ByVal intProbability As Nullable(Of System.Int32), ByVal dtStartDate As Nullable(Of Date), ByVal dtFinishDate As Nullable(Of Date), ByVal strJobStatus As String, ByVal decBudgetSale As Nullable(Of Decimal), ByVal decBudgetMargin As Nullable(Of Decimal), ByVal decBudgetPercent As Nullable(Of Decimal), ByVal decFCSale As Nullable(Of Decimal), ByVal decFCMargin As Nullable(Of Decimal), ByVal decFCPercent As Nullable(Of Decimal), ByVal blnIsActive As Nullable(Of Boolean), ByVal guidCreatedBy As Nullable(Of Guid), ByVal guidModifiedBy As Nullable(Of Guid), ByVal dtCreatedDate As Nullable(Of Date), ByVal dtModifiedDate As Nullable(Of Date))

        ' Full overwrite again: Nothing clears a column. This is the only overload that can make
        ' the update part of a larger unit of work.
        Const strSQL As String = "UPDATE [tbJobStages] SET [JobID] = @JobID, [StageNo] = @StageNo, [RigName] = @RigName, [Manpower] = @Manpower, [Probability] = @Probability, [StartDate] = @StartDate, [FinishDate] = @FinishDate, [JobStatus] = @JobStatus, [BudgetSale] = @BudgetSale, [BudgetMargin] = @BudgetMargin, [BudgetPercent] = @BudgetPercent, [FCSale] = @FCSale, [FCMargin] = @FCMargin, [FCPercent] = @FCPercent, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [JobStageID] = @JobStageID"

        Try
            ' The command joins stTransaction, so the change becomes permanent only when the
            ' caller commits. stTransaction must belong to scConnection. Commit and rollback are
            ' left entirely to the caller, including after an exception from this method.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                If Not guidJobID.HasValue Then scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                If Not intStageNo.HasValue Then scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                If strRigName Is Nothing Then scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                If Not intManpower.HasValue Then scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                If Not intProbability.HasValue Then scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value Else scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                If Not dtStartDate.HasValue Then scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                If Not dtFinishDate.HasValue Then scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                If strJobStatus Is Nothing Then scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value Else scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                If Not decBudgetSale.HasValue Then scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                If Not decBudgetMargin.HasValue Then scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                If Not decBudgetPercent.HasValue Then scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                If Not decFCSale.HasValue Then scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                If Not decFCMargin.HasValue Then scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                If Not decFCPercent.HasValue Then scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value Else scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                If Not blnIsActive.HasValue Then scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value Else scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                If Not guidCreatedBy.HasValue Then scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                If Not guidModifiedBy.HasValue Then scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                If Not dtCreatedDate.HasValue Then scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                If Not dtModifiedDate.HasValue Then scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value Else scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate

                ' On failure nothing is rolled back here. The statement's effect stays pending
                ' inside the caller's transaction until the caller decides.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            '+++IGNORE+++
            'Do nothing - let the thread be aborted
            'This will be thrown when the screen closes.
            '+++IGNORE+++
            Throw
        Catch ex As Exception
            ' The wrapped exception reaches the caller, which should roll back stTransaction if
            ' the unit of work must not be partly applied.
            Throw New ApplicationException("clsDbtbJobStages.Update: Error updating record in table ""tbJobStages"": " & ex.Message, ex)
        End Try

    End Sub

#End Region 'Update

#End Region 'Methods

End Class
