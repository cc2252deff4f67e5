' Reads and updates rows of the tbSchedules table through SqlClient commands. The Update overloads
' either open their own connection from g_strConnectionString or run on a connection the caller
' supplies, optionally inside the caller's transaction. Those on a caller's connection come in two
' forms: a fixed form that writes all eight non-key columns, and a dynamic form that writes only
' the columns named by the supplied parameters. The read methods select the same nine columns into
' a clsDttbSchedules table and return either its first row or the whole table. GetDataTableSort
' passes its ordering text through GetOrderByClause, which admits only known column names and
' ASC/DESC. Every method wraps failures in an ApplicationException that keeps the original as its
' inner exception, but a thread abort is rethrown unchanged.
Partial Friend NotInheritable Class clsDbtbSchedules

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidScheduleID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Collects one "[Column] = @Column" fragment per supplied parameter; the fragments are
        ' joined into the SET clause.
        Dim aslstParamStmts As New List(Of String)

        Try
            ' Each parameter's name doubles as the column name, so at least one parameter is
            ' needed. With none, the SET list is empty, executing the statement raises an error,
            ' and that error reaches the caller wrapped.
            For Each sparParameter As SqlClient.SqlParameter In aspParams
                ' Check that parameter name always has leading @.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    ' This is raised inside the Try, so the outer Catch wraps it a second time,
                    ' and the caller sees it prefixed with "clsDbtbSchedules.Update:".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                End If

                ' For example, "@IsActive" becomes "[IsActive] = @IsActive".
                aslstParamStmts.Add("[" & sparParameter.ParameterName.TrimStart("@"c) & "] = " & sparParameter.ParameterName)
            Next

            ' With @RigName and @IsActive supplied, this gives "UPDATE [tbSchedules] SET [RigName]
            ' = @RigName, [IsActive] = @IsActive WHERE [ScheduleID] = @ScheduleID". The key value
            ' always comes from guidScheduleID, not from the parameter list.
            Dim strSQL As String = "UPDATE [tbSchedules] SET " & String.Join(", ", aslstParamStmts.ToArray()) & " WHERE [ScheduleID] = @ScheduleID"

            ' This connection lives only for this call, and the Using block disposes of it even
            ' when the command throws.
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add the parameters.
                    scmCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                    ' The caller's SqlParameter objects are added as they are, so the type and
                    ' value the caller set on each one is what the server receives.
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Execute the command.
                    scmCommand.ExecuteNonQuery()
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort keeps its own type instead of being
            ' wrapped in an ApplicationException like other failures.
            Throw
        Catch ex As Exception
            ' Any other failure, whether from connecting, from executing or from the '@' check,
            ' becomes an ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid, ByVal guidJobStageID As Nullable(Of Guid), ByVal guidRigID As Guid, ByVal strRigName As String, ByVal blnIsActive As Nullable(Of Boolean), ByVal guidCreatedBy As Nullable(Of Guid), ByVal guidModifiedBy As Nullable(Of Guid), ByVal dtCreatedDate As Nullable(Of DateTime), ByVal dtModifiedDate As Nullable(Of DateTime))
        ' The caller owns the connection: it must already be open, and this method neither opens
        ' nor closes it.
        Try
            ' All eight non-key columns are written on every call, so a Nothing argument sets that
            ' column to NULL rather than leaving it as it was. Use a ParamArray overload to change
            ' only some columns.
            Dim strSQL As String = "UPDATE [tbSchedules] SET [JobStageID] = @JobStageID, [RigID] = @RigID, [RigName] = @RigName, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [ScheduleID] = @ScheduleID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters.
                scmCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID

                ' A Nullable with no value is sent as DBNull. The same pattern repeats below for
                ' each nullable argument.
                If Not guidJobStageID.HasValue Then
                    scmCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If

                ' RigID is a plain Guid, so it always receives a value and is never set to NULL
                ' here.
                scmCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID

                ' Only Nothing becomes NULL; any other string is stored as given.
                If strRigName Is Nothing Then
                    scmCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If

                If Not blnIsActive.HasValue Then
                    scmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                If Not guidCreatedBy.HasValue Then
                    scmCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If

                If Not guidModifiedBy.HasValue Then
                    scmCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If

                ' A value outside the range of the SQL Server datetime type fails at execution and
                ' arrives wrapped in an ApplicationException.
                If Not dtCreatedDate.HasValue Then
                    scmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If

                If Not dtModifiedDate.HasValue Then
                    scmCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' The affected-row count is discarded, so an unmatched ScheduleID changes nothing
                ' and raises no error.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidScheduleID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Builds the same SET list as the overload that opens its own connection, but runs on the
        ' caller's open connection and leaves it open afterward.
        Dim aslstParamStmts As New List(Of String)

        Try
            ' The names are checked before any command is created, so a bad name is rejected
            ' before anything reaches the server.
            For Each sparParameter As SqlClient.SqlParameter In aspParams
                ' Check that parameter name always has leading @.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                End If

                aslstParamStmts.Add("[" & sparParameter.ParameterName.TrimStart("@"c) & "] = " & sparParameter.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [tbSchedules] SET " & String.Join(", ", aslstParamStmts.ToArray()) & " WHERE [ScheduleID] = @ScheduleID"

            ' The command uses the caller's connection. Disposing of the command at End Using does
            ' not close that connection.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add the parameters.
                scmCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute the command.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidScheduleID As Guid, ByVal guidJobStageID As Nullable(Of Guid), ByVal guidRigID As Guid, ByVal strRigName As String, ByVal blnIsActive As Nullable(Of Boolean), ByVal guidCreatedBy As Nullable(Of Guid), ByVal guidModifiedBy As Nullable(Of Guid), ByVal dtCreatedDate As Nullable(Of DateTime), ByVal dtModifiedDate As Nullable(Of DateTime))
        ' Writes the same eight columns as the fixed overload without a transaction, but enlists
        ' in stTransaction. Committing or rolling back is left to the caller.
        Try
            Dim strSQL As String = "UPDATE [tbSchedules] SET [JobStageID] = @JobStageID, [RigID] = @RigID, [RigName] = @RigName, [IsActive] = @IsActive, [CreatedBy] = @CreatedBy, [ModifiedBy] = @ModifiedBy, [CreatedDate] = @CreatedDate, [ModifiedDate] = @ModifiedDate WHERE [ScheduleID] = @ScheduleID"

            ' SqlClient requires stTransaction to belong to scConnection; a mismatch fails at
            ' execution and is wrapped like other errors.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Add the parameters.
                scmCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID

                If Not guidJobStageID.HasValue Then
                    scmCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@JobStageID", SqlDbType.UniqueIdentifier).Value = guidJobStageID
                End If

                scmCommand.Parameters.Add("@RigID", SqlDbType.UniqueIdentifier).Value = guidRigID

                If strRigName Is Nothing Then
                    scmCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If

                If Not blnIsActive.HasValue Then
                    scmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@IsActive", SqlDbType.Bit).Value = blnIsActive
                End If

                If Not guidCreatedBy.HasValue Then
                    scmCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@CreatedBy", SqlDbType.UniqueIdentifier).Value = guidCreatedBy
                End If

                If Not guidModifiedBy.HasValue Then
                    scmCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@ModifiedBy", SqlDbType.UniqueIdentifier).Value = guidModifiedBy
                End If

                If Not dtCreatedDate.HasValue Then
                    scmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@CreatedDate", SqlDbType.DateTime).Value = dtCreatedDate
                End If

                If Not dtModifiedDate.HasValue Then
                    scmCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@ModifiedDate", SqlDbType.DateTime).Value = dtModifiedDate
                End If

                ' Inside the caller's transaction, this change becomes permanent only when the
                ' caller commits.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidScheduleID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' This is the dynamic SET-list form, run on the caller's connection and enlisted in the
        ' caller's transaction.
        Dim aslstParamStmts As New List(Of String)

        Try
            For Each sparParameter As SqlClient.SqlParameter In aspParams
                ' Check that parameter name always has leading @.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                End If

                aslstParamStmts.Add("[" & sparParameter.ParameterName.TrimStart("@"c) & "] = " & sparParameter.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [tbSchedules] SET " & String.Join(", ", aslstParamStmts.ToArray()) & " WHERE [ScheduleID] = @ScheduleID"

            ' The transaction is passed to the command, so the parameter-built update commits or
            ' rolls back together with the caller's other work.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Add the parameters.
                scmCommand.Parameters.Add("@ScheduleID", SqlDbType.UniqueIdentifier).Value = guidScheduleID
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute the command.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.Update: Error updating record in table ""tbSchedules"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the first record in the table.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrtbSchedules
        ' Stays Nothing when the table is empty; callers must check for Nothing rather than expect
        ' an exception.
        Dim drSchedule As clsDrtbSchedules = Nothing

        Try
            ' There is no WHERE or ORDER BY, so the "first" row is whichever row the server
            ' returns first. The whole table is loaded to read that one row.
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dttbSchedules As New clsDttbSchedules()
                            ' Fill loads the rows into the clsDttbSchedules table, which supplies
                            ' the row type that the cast below relies on.
                            sdaAdapter.Fill(dttbSchedules)

                            ' The row is cast with DirectCast, so the table's rows must be
                            ' clsDrtbSchedules instances; otherwise an InvalidCastException is
                            ' raised and then wrapped.
                            If dttbSchedules.Rows.Count > 0 Then drSchedule = DirectCast(dttbSchedules.Rows(0), clsDrtbSchedules)
                        End Using
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drSchedule
    End Function

    ''' <summary>
    ''' Gets the first record in the table that matches the parameters.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbSchedules
        ' Returns Nothing when no row matches.
        Dim drSchedule As clsDrtbSchedules = Nothing

        Try
            Dim aslstParamStmts As New List(Of String)
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            ' The conditions are combined with AND. For example, @RigName and @IsActive give
            ' "WHERE [RigName] = @RigName AND [IsActive] = @IsActive".
            For Each sparParameter As SqlClient.SqlParameter In aspParams
                ' Check that parameter name always has leading @.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name to form the column name.
                aslstParamStmts.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added, and the result matches the
            ' parameterless GetDataRow. Under the default ANSI_NULLS setting, a DBNull value
            ' compared with "=" matches no rows.
            If aslstParamStmts.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aslstParamStmts.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add the parameters.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dttbSchedules As New clsDttbSchedules()
                            sdaAdapter.Fill(dttbSchedules)

                            If dttbSchedules.Rows.Count > 0 Then drSchedule = DirectCast(dttbSchedules.Rows(0), clsDrtbSchedules)
                        End Using
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drSchedule
    End Function

    ''' <summary>
    ''' Gets the first record in the table that matches the parameters, comparing strings with LIKE.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrtbSchedules
        ' Same as the parameter-matching GetDataRow, except that string values are compared with
        ' LIKE.
        Dim drSchedule As clsDrtbSchedules = Nothing

        Try
            Dim aslstParamStmts As New List(Of String)
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            For Each sparParameter As SqlClient.SqlParameter In aspParams
                ' Check that parameter name always has leading @.
                If Not sparParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparParameter.ParameterName)
                End If

                ' LIKE is chosen only when the value is a String at run time, and any wildcards
                ' must be in the value itself. For example, @RigName = "North%" gives "[RigName]
                ' LIKE @RigName", while Guid or Boolean values still use "=".
                If TypeOf sparParameter.Value Is String Then
                    aslstParamStmts.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] LIKE " & sparParameter.ParameterName)
                Else
                    aslstParamStmts.Add("[" & sparParameter.ParameterName.Trim("@"c) & "] = " & sparParameter.ParameterName)
                End If
            Next

            ' The conditions are joined with AND, and no parameters means no filter at all.
            If aslstParamStmts.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aslstParamStmts.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add the parameters.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dttbSchedules As New clsDttbSchedules()
                            sdaAdapter.Fill(dttbSchedules)

                            If dttbSchedules.Rows.Count > 0 Then drSchedule = DirectCast(dttbSchedules.Rows(0), clsDrtbSchedules)
                        End Using
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drSchedule
    End Function

    ''' <summary>
    ''' Gets a record from the table by its key.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal guidScheduleID As Guid) As clsDrtbSchedules
        ' Returns Nothing when no row has this ScheduleID; if several rows had it, only the first
        ' would be returned.
        Dim drSchedule As clsDrtbSchedules = Nothing

        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] WHERE [ScheduleID] = @ScheduleID"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add the parameters.
                    scmCommand.Parameters.AddWithValue("@ScheduleID", guidScheduleID)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        Using dttbSchedules As New clsDttbSchedules()
                            sdaAdapter.Fill(dttbSchedules)

                            ' The cast requires the table to produce clsDrtbSchedules rows, as in
                            ' the other GetDataRow overloads.
                            If dttbSchedules.Rows.Count > 0 Then drSchedule = DirectCast(dttbSchedules.Rows(0), clsDrtbSchedules)
                        End Using
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataRow: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return drSchedule
    End Function

    ''' <summary>
    ''' Gets all records in the table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDttbSchedules
        ' Assigned only inside the Try block. Any failure throws out of the method, so the Return
        ' is reached only after a successful Fill.
        Dim dttbSchedules As clsDttbSchedules

        Try
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules]"

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The table is not in a Using block because it is handed to the caller,
                        ' who then owns it. An empty table is returned as a table with no rows,
                        ' not as Nothing.
                        dttbSchedules = New clsDttbSchedules()
                        sdaAdapter.Fill(dttbSchedules)
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return dttbSchedules
    End Function

    ''' <summary>
    ''' Gets all records in the table in the given order.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbSchedules
        Dim dttbSchedules As clsDttbSchedules

        Try
            ' The ordering text is checked by GetOrderByClause before any connection is opened, so
            ' invalid text throws early and never reaches the server. For example, "rigname desc"
            ' gives "... ORDER BY [RigName] DESC".
            Dim strSQL As String = "SELECT [ScheduleID], [JobStageID], [RigID], [RigName], [IsActive], [CreatedBy], [ModifiedBy], [CreatedDate], [ModifiedDate] FROM [tbSchedules] ORDER BY " & GetOrderByClause(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                ' Open the connection.
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        dttbSchedules = New clsDttbSchedules()
                        sdaAdapter.Fill(dttbSchedules)
                    End Using
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbtbSchedules.GetDataTable: Error retrieving data from table ""tbSchedules"": " & ex.Message, ex)
        End Try

        Return dttbSchedules
    End Function

    ''' <summary>
    ''' Builds an ORDER BY list from the table's columns with optional ASC/DESC.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' The accepted column names are the same nine columns that the SELECT statements read. The
        ' output uses these spellings, never the caller's text.
        Dim astrColumns() As String = {"ScheduleID", "JobStageID", "RigID", "RigName", "IsActive", "CreatedBy", "ModifiedBy", "CreatedDate", "ModifiedDate"}
        Dim aslstOrderStmts As New List(Of String)

        ' A Nothing value is treated as empty, and an empty item has no tokens and is rejected. So
        ' an order must be given, and a trailing comma such as "RigName," also throws.
        For Each strItem As String In If(strOrderBy, String.Empty).Split(","c)
            ' Items are split on spaces, tabs and line breaks, with empty entries removed, so
            ' "RigName   DESC" yields exactly two tokens.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An item must be a column alone or a column plus one direction. Three tokens, such as
            ' "RigName DESC X", are rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Brackets are removed only when there is a name inside them. "[]" is left as is and
            ' then fails the name match.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                ' The comparison ignores case, so "rigname" matches "RigName".
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' For example, " createddate , [RigName] desc" produces "[CreatedDate], [RigName]
            ' DESC".
            Dim strStmt As String = "[" & strMatch & "]"
            ' With no direction given, no keyword is added, and SQL Server sorts in ascending
            ' order.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strStmt &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strStmt &= " DESC"
                Else
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            End If

            aslstOrderStmts.Add(strStmt)
        Next

        ' Items keep the caller's order, which sets the sort priority from first to last.
        Return String.Join(", ", aslstOrderStmts.ToArray())
    End Function

End Class
