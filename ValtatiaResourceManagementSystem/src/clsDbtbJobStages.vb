' Writes one row to the tbJobStages table through three Insert overloads that share the same
' twenty-column INSERT statement and the same rule for turning absent arguments into SQL NULL. Two
' overloads open and close their own connection from g_strConnectionString, while the third runs
' on a connection the caller supplies and leaves it as it found it. The row key is either
' generated with Guid.NewGuid before the Try and returned once the row is written, or supplied by
' the caller. Inside each Try, every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbtbJobStages

#Region "'Insert' Method"

    '''<summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    Friend Overloads Shared Function Insert( _
     ByVal guidJobID As Guid?, _
     ByVal intStageNo As Integer?, _
     ByVal strRigName As String, _
     ByVal intManpower As Integer?, _
     ByVal intProbability As Integer?, _
     ByVal dtStartDate As Date?, _
     ByVal dtFinishDate As Date?, _
     ByVal strJobStatus As String, _
     ByVal decBudgetSale As Decimal?, _
     ByVal decBudgetMargin As Decimal?, _
     ByVal decBudgetPercent As Decimal?, _
     ByVal decFCSale As Decimal?, _
     ByVal decFCMargin As Decimal?, _
     ByVal decFCPercent As Decimal?, _
     ByVal blnIsActive As Boolean?, _
     ByVal guidCreatedBy As Guid?, _
     ByVal guidModifiedBy As Guid?, _
     ByVal dtCreatedDate As Date?, _
     ByVal dtModifiedDate As Date? _
    ) As Guid

        ' Create The Query String.
        Const strQuery As String = "INSERT INTO [tbJobStages] ([JobStageID], " & _
                                    "[JobID], " & _
                                    "[StageNo], " & _
                                    "[RigName], " & _
                                    "[Manpower], " & _
                                    "[Probability], " & _
                                    "[StartDate], " & _
                                    "[FinishDate], " & _
                                    "[JobStatus], " & _
                                    "[BudgetSale], " & _
                                    "[BudgetMargin], " & _
                                    "[BudgetPercent], " & _
                                    "[FCSale], " & _
                                    "[FCMargin], " & _
                                    "[FCPercent], " & _
                                    "[IsActive], " & _
                                    "[CreatedBy], " & _
                                    "[ModifiedBy], " & _
                                    "[CreatedDate], " & _
                                    "[ModifiedDate]" & _
                               ") VALUES (" & _
                                    "@JobStageID, " & _
                                    "@JobID, " & _
                                    "@StageNo, " & _
                                    "@RigName, " & _
                                    "@Manpower, " & _
                                    "@Probability, " & _
                                    "@StartDate, " & _
                                    "@FinishDate, " & _
                                    "@JobStatus, " & _
                                    "@BudgetSale, " & _
                                    "@BudgetMargin, " & _
                                    "@BudgetPercent, " & _
                                    "@FCSale, " & _
                                    "@FCMargin, " & _
                                    "@FCPercent, " & _
                                    "@IsActive, " & _
                                    "@CreatedBy, " & _
                                    "@ModifiedBy, " & _
                                    "@CreatedDate, " & _
                                    "@ModifiedDate" & _
                               ")"

        ' Create The Primary Key ID.
        Dim guidJobStageID As Guid = Guid.NewGuid

        ' Wrap In A Try / Catch Block.
        Try

            ' Create A New Connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open The Connection.
                scConnection.Open()

                ' Create A New Command.
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' Add The Parameters.
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    ' An unset Guid? boxes to Nothing, and SqlClient treats a parameter whose
                    ' Value is Nothing as not supplied, so the statement fails with a
                    ' missing-parameter error; DBNull.Value is what actually writes NULL into
                    ' JobID. The same HasValue test guards every nullable argument below.
                    If Not guidJobID.HasValue Then
                        ' The parameter is added in both branches so that every @name in the
                        ' statement is always bound; if either branch dropped its Add, SQL Server
                        ' would reject the whole INSERT for that case.
                        scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        ' A Guid? that has a value boxes to its underlying Guid, so the parameter
                        ' receives a plain Guid rather than the Nullable wrapper.
                        scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                    End If
                    ' For example, intStageNo = 3 sends the integer 3 and intStageNo = Nothing
                    ' sends NULL; no range or uniqueness check on the stage number happens here,
                    ' so any Int32 reaches the table as given.
                    If Not intStageNo.HasValue Then
                        ' A missing stage number is stored as NULL rather than zero, so zero and
                        ' absent remain distinguishable in the table.
                        scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                    End If
                    ' Strings are reference types, so the test is Is Nothing rather than HasValue;
                    ' only Nothing becomes NULL, and any other string, including a zero-length
                    ' one, is sent as given.
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' No Size is set on this NVarChar parameter, so SqlClient sizes it from
                        ' the string's length; a value longer than the RigName column fails at the
                        ' server and surfaces through the catch below.
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    ' Manpower is passed through unchanged; a negative count is not rejected here
                    ' and is left to whatever constraint the table itself defines.
                    If Not intManpower.HasValue Then
                        scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                    End If
                    ' No bounds are applied to Probability, so a value such as 150 or -5 is
                    ' written exactly as given unless the table rejects it.
                    If Not intProbability.HasValue Then
                        scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                    End If
                    ' StartDate and FinishDate are bound independently; nothing here checks that
                    ' the finish date falls after the start date, so an inverted pair is stored as
                    ' given.
                    If Not dtStartDate.HasValue Then
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' SqlDbType.DateTime maps to the SQL datetime type, which keeps time in
                        ' steps of about one three-hundredth of a second, so a time of
                        ' 10:15:30.005 is stored as 10:15:30.007; a Date below that type's lower
                        ' bound, such as Date.MinValue, makes the insert fail.
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                    End If
                    If Not dtFinishDate.HasValue Then
                        scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        ' Any time-of-day part on dtFinishDate is kept; the value is not cut back
                        ' to midnight before it is sent.
                        scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                    End If
                    ' This uses the same reference-type test as RigName: an unset status writes
                    ' NULL, a zero-length status writes an empty string, and the table holds these
                    ' as two different values.
                    If strJobStatus Is Nothing Then
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' JobStatus is written as free text; this method checks it against no list
                        ' of permitted statuses.
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                    End If
                    ' Decimal parameters carry no Precision or Scale here, so SqlClient derives
                    ' them from each value; the column's own definition then decides whether extra
                    ' decimal places are rounded or too many integer digits raise an overflow
                    ' error at the server.
                    If Not decBudgetSale.HasValue Then
                        scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                    End If
                    ' Sale, margin and percent arrive as separate arguments and none is derived
                    ' from the others; for example, a sale of 1000 and a margin of 200 do not fill
                    ' BudgetPercent with 20 unless the caller passes that value.
                    If Not decBudgetMargin.HasValue Then
                        scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                    End If
                    If Not decBudgetPercent.HasValue Then
                        scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                    End If
                    ' The FC columns follow the budget ones, with the same NULL handling and the
                    ' same lack of any cross-check between sale, margin and percent.
                    If Not decFCSale.HasValue Then
                        scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                    End If
                    If Not decFCMargin.HasValue Then
                        scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                    End If
                    ' A percent is stored exactly as the caller expresses it; the method does not
                    ' convert between a fraction such as 0.2 and a whole number such as 20.
                    If Not decFCPercent.HasValue Then
                        scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                    End If
                    ' IsActive is a Boolean?, so three states can reach the table: True as bit 1,
                    ' False as bit 0, and Nothing as NULL.
                    If Not blnIsActive.HasValue Then
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                    End If
                    ' CreatedBy and ModifiedBy come from the caller rather than being looked up,
                    ' so passing Nothing writes a row with NULL in these columns.
                    If Not guidCreatedBy.HasValue Then
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                    End If
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    If Not dtCreatedDate.HasValue Then
                        ' Both dates are named in the column list, so an unset argument writes an
                        ' explicit NULL, and any default defined on the column does not apply; the
                        ' method never stamps the current time itself.
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Execute The Query.
                    scCommand.ExecuteNonQuery()

                End Using
                ' Close returns the connection, to the pool when pooling is on, before the Using
                ' block disposes it; if an exception skips this line, End Using still closes it.
                ' The generated key is returned only after the Try ends without throwing, so a
                ' failed insert never hands back a key.
                scConnection.Close()
            End Using

            ' If An Error Has Occured...
        Catch Ex As System.Threading.ThreadAbortException
            ' The bare Throw rethrows the thread abort with its original type and stack, so it is
            ' not wrapped as an ApplicationException; this catch must stay above the general
            ' Exception catch, which would otherwise take it first.
            Throw

            ' Leave This Catch Block.
        Catch Ex As Exception

            ' Throw An Application Exception.
            Throw New ApplicationException("clsDbtbJobStages.Insert: " & _
                                           "Error inserting record to table ""tbJobStages"": " & _
                                           Ex.Message, _
                                           Ex _
                                          )

            ' Leave This Catch Block.
        End Try

        ' Return The Primary Key ID.
        Return guidJobStageID

    End Function

    '''<summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
     ByVal guidJobStageID As Guid, _
     ByVal guidJobID As Guid?, _
     ByVal intStageNo As Integer?, _
     ByVal strRigName As String, _
     ByVal intManpower As Integer?, _
     ByVal intProbability As Integer?, _
     ByVal dtStartDate As Date?, _
     ByVal dtFinishDate As Date?, _
     ByVal strJobStatus As String, _
     ByVal decBudgetSale As Decimal?, _
     ByVal decBudgetMargin As Decimal?, _
     ByVal decBudgetPercent As Decimal?, _
     ByVal decFCSale As Decimal?, _
     ByVal decFCMargin As Decimal?, _
     ByVal decFCPercent As Decimal?, _
     ByVal blnIsActive As Boolean?, _
     ByVal guidCreatedBy As Guid?, _
     ByVal guidModifiedBy As Guid?, _
     ByVal dtCreatedDate As Date?, _
     ByVal dtModifiedDate As Date? _
    )

        ' Create The Query String.
        Const strQuery As String = "INSERT INTO [tbJobStages] ([JobStageID], " & _
                                    "[JobID], " & _
                                    "[StageNo], " & _
                                    "[RigName], " & _
                                    "[Manpower], " & _
                                    "[Probability], " & _
                                    "[StartDate], " & _
                                    "[FinishDate], " & _
                                    "[JobStatus], " & _
                                    "[BudgetSale], " & _
                                    "[BudgetMargin], " & _
                                    "[BudgetPercent], " & _
                                    "[FCSale], " & _
                                    "[FCMargin], " & _
                                    "[FCPercent], " & _
                                    "[IsActive], " & _
                                    "[CreatedBy], " & _
                                    "[ModifiedBy], " & _
                                    "[CreatedDate], " & _
                                    "[ModifiedDate]" & _
                               ") VALUES (" & _
                                    "@JobStageID, " & _
                                    "@JobID, " & _
                                    "@StageNo, " & _
                                    "@RigName, " & _
                                    "@Manpower, " & _
                                    "@Probability, " & _
                                    "@StartDate, " & _
                                    "@FinishDate, " & _
                                    "@JobStatus, " & _
                                    "@BudgetSale, " & _
                                    "@BudgetMargin, " & _
                                    "@BudgetPercent, " & _
                                    "@FCSale, " & _
                                    "@FCMargin, " & _
                                    "@FCPercent, " & _
                                    "@IsActive, " & _
                                    "@CreatedBy, " & _
                                    "@ModifiedBy, " & _
                                    "@CreatedDate, " & _
                                    "@ModifiedDate" & _
                               ")"

        ' Wrap In A Try / Catch Block.
        Try

            ' Create A New Connection.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)

                ' Open The Connection.
                scConnection.Open()

                ' Create A New Command.
                Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                    ' Add The Parameters.
                    scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                    ' Parameters are bound exactly as in the key-generating overload, except that
                    ' @JobStageID takes the caller's guidJobStageID; because of this duplication,
                    ' a change to one column's handling has to be made in all three overloads.
                    ' Inserting the same key twice is refused by the database when JobStageID is
                    ' the table's key, and that refusal arrives as an ApplicationException.
                    If Not guidJobID.HasValue Then
                        scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                    End If
                    ' The order of the Add calls does not matter, because SqlClient matches
                    ' parameters to the statement by name rather than by position.
                    If Not intStageNo.HasValue Then
                        scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                    End If
                    If strRigName Is Nothing Then
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                    End If
                    If Not intManpower.HasValue Then
                        scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                    End If
                    If Not intProbability.HasValue Then
                        scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                    End If
                    If Not dtStartDate.HasValue Then
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                    End If
                    If Not dtFinishDate.HasValue Then
                        scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                    End If
                    If strJobStatus Is Nothing Then
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                    End If
                    If Not decBudgetSale.HasValue Then
                        scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                    End If
                    If Not decBudgetMargin.HasValue Then
                        scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                    End If
                    If Not decBudgetPercent.HasValue Then
                        scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                    End If
                    If Not decFCSale.HasValue Then
                        scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                    End If
                    If Not decFCMargin.HasValue Then
                        scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                    End If
                    If Not decFCPercent.HasValue Then
                        scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                    End If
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
                    If Not guidModifiedBy.HasValue Then
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                    End If
                    If Not dtCreatedDate.HasValue Then
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                    End If
                    If Not dtModifiedDate.HasValue Then
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                    End If

                    ' Execute The Query.
                    scCommand.ExecuteNonQuery()

                End Using
                ' This overload returns nothing and signals success only by not throwing; the
                ' caller already holds the key it passed in.
                scConnection.Close()
            End Using

            ' If An Error Has Occured...
        Catch Ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged here as well; every other failure, including an
            ' unreachable server at Open or a rejected key, becomes the ApplicationException below
            ' with the original kept as InnerException.
            Throw

            ' Leave This Catch Block.
        Catch Ex As Exception

            ' Throw An Application Exception.
            Throw New ApplicationException("clsDbtbJobStages.Insert: " & _
                                           "Error inserting record to table ""tbJobStages"": " & _
                                           Ex.Message, _
                                           Ex _
                                          )

            ' Leave This Catch Block.
        End Try

    End Sub

    '''<summary>
    ''' Inserts a record into the "tbJobStages" table.
    ''' </summary>
    Friend Overloads Shared Function Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidJobID As Guid?, _
     ByVal intStageNo As Integer?, _
     ByVal strRigName As String, _
     ByVal intManpower As Integer?, _
     ByVal intProbability As Integer?, _
     ByVal dtStartDate As Date?, _
     ByVal dtFinishDate As Date?, _
     ByVal strJobStatus As String, _
     ByVal decBudgetSale As Decimal?, _
     ByVal decBudgetMargin As Decimal?, _
     ByVal decBudgetPercent As Decimal?, _
     ByVal decFCSale As Decimal?, _
     ByVal decFCMargin As Decimal?, _
     ByVal decFCPercent As Decimal?, _
     ByVal blnIsActive As Boolean?, _
     ByVal guidCreatedBy As Guid?, _
     ByVal guidModifiedBy As Guid?, _
     ByVal dtCreatedDate As Date?, _
     ByVal dtModifiedDate As Date? _
    ) As Guid

        ' Create The Query String.
        Const strQuery As String = "INSERT INTO [tbJobStages] ([JobStageID], " & _
                                    "[JobID], " & _
                                    "[StageNo], " & _
                                    "[RigName], " & _
                                    "[Manpower], " & _
                                    "[Probability], " & _
                                    "[StartDate], " & _
                                    "[FinishDate], " & _
                                    "[JobStatus], " & _
                                    "[BudgetSale], " & _
                                    "[BudgetMargin], " & _
                                    "[BudgetPercent], " & _
                                    "[FCSale], " & _
                                    "[FCMargin], " & _
                                    "[FCPercent], " & _
                                    "[IsActive], " & _
                                    "[CreatedBy], " & _
                                    "[ModifiedBy], " & _
                                    "[CreatedDate], " & _
                                    "[ModifiedDate]" & _
                               ") VALUES (" & _
                                    "@JobStageID, " & _
                                    "@JobID, " & _
                                    "@StageNo, " & _
                                    "@RigName, " & _
                                    "@Manpower, " & _
                                    "@Probability, " & _
                                    "@StartDate, " & _
                                    "@FinishDate, " & _
                                    "@JobStatus, " & _
                                    "@BudgetSale, " & _
                                    "@BudgetMargin, " & _
                                    "@BudgetPercent, " & _
                                    "@FCSale, " & _
                                    "@FCMargin, " & _
                                    "@FCPercent, " & _
                                    "@IsActive, " & _
                                    "@CreatedBy, " & _
                                    "@ModifiedBy, " & _
                                    "@CreatedDate, " & _
                                    "@ModifiedDate" & _
                               ")"

        ' Create The Primary Key ID.
        Dim guidJobStageID As Guid = Guid.NewGuid

        ' Wrap In A Try / Catch Block.
        Try

            ' Create A New Command.
            Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)

                ' Add The Parameters.
                scCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                ' This command runs on the caller's connection, which must already be open,
                ' because this overload never opens or closes it; a closed connection makes
                ' ExecuteNonQuery throw InvalidOperationException, which is then wrapped like any
                ' other failure.
                If Not guidJobID.HasValue Then
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobID", SqlDbType.UniqueIdentifier).Value = guidJobID
                End If
                ' Because the connection is shared, several calls can reuse one open connection;
                ' the command itself is still created and disposed on each call by the Using
                ' block.
                If Not intStageNo.HasValue Then
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StageNo", SqlDbType.Int).Value = intStageNo
                End If
                ' No Transaction is assigned to the command, so the caller's connection must not
                ' have a pending local SqlTransaction; SqlClient refuses to run a command whose
                ' Transaction property is unset while one is pending.
                If strRigName Is Nothing Then
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                If Not intManpower.HasValue Then
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Manpower", SqlDbType.Int).Value = intManpower
                End If
                If Not intProbability.HasValue Then
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Probability", SqlDbType.Int).Value = intProbability
                End If
                ' Dates use SqlDbType.DateTime here as in the other overloads, so the same
                ' rounding and lower bound apply whichever overload writes the row.
                If Not dtStartDate.HasValue Then
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StartDate", SqlDbType.DateTime).Value = dtStartDate
                End If
                If Not dtFinishDate.HasValue Then
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FinishDate", SqlDbType.DateTime).Value = dtFinishDate
                End If
                If strJobStatus Is Nothing Then
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@JobStatus", SqlDbType.NVarChar).Value = strJobStatus
                End If
                If Not decBudgetSale.HasValue Then
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetSale", SqlDbType.Decimal).Value = decBudgetSale
                End If
                If Not decBudgetMargin.HasValue Then
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetMargin", SqlDbType.Decimal).Value = decBudgetMargin
                End If
                If Not decBudgetPercent.HasValue Then
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BudgetPercent", SqlDbType.Decimal).Value = decBudgetPercent
                End If
                If Not decFCSale.HasValue Then
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCSale", SqlDbType.Decimal).Value = decFCSale
                End If
                If Not decFCMargin.HasValue Then
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCMargin", SqlDbType.Decimal).Value = decFCMargin
                End If
                If Not decFCPercent.HasValue Then
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FCPercent", SqlDbType.Decimal).Value = decFCPercent
                End If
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
                If Not guidModifiedBy.HasValue Then
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If
                If Not dtCreatedDate.HasValue Then
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If
                If Not dtModifiedDate.HasValue Then
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' Execute The Query.
                scCommand.ExecuteNonQuery()

            End Using

            ' If An Error Has Occured...
        Catch Ex As System.Threading.ThreadAbortException
            ' The caller's connection is left open after both success and failure, so the caller
            ' remains responsible for closing or disposing it. The generated key is returned only
            ' when the Try completes, so a caller never receives a key for a row that failed to
            ' insert.
            Throw

            ' Leave This Catch Block.
        Catch Ex As Exception

            ' Throw An Application Exception.
            Throw New ApplicationException("clsDbtbJobStages.Insert: " & _
                                           "Error inserting record to table ""tbJobStages"": " & _
                                           Ex.Message, _
                                           Ex _
                                          )

            ' Leave This Catch Block.
        End Try

        ' Return The Primary Key ID.
        Return guidJobStageID

    End Function

#End Region

End Class
