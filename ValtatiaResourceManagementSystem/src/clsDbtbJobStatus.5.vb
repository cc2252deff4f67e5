Option Explicit On
Option Strict On

Partial Friend NotInheritable Class clsDbtbJobStatus

    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataSet.
    ''' Only the record with the supplied JobStatusID is returned.
    ''' </summary>
    ''' <returns>A strongly-typed DataSet containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus
        ' Each call runs a fresh SELECT and returns a new DataSet that the caller owns. Fill
        ' opens the connection if it is closed and closes it again afterwards. A connection
        ' that is already open is left open.
        Try
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dstData As New clsDstbJobStatus
                    ' Passing "tbJobStatus" as the source table makes Fill load the rows into
                    ' the DataSet table of that name. Without it, Fill would use the default
                    ' source name "Table".
                    sdaAdapter.Fill(dstData, "tbJobStatus")
                    Return dstData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown as ApplicationException. The message is prefixed
            ' with the method and table name, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataSet.
    ''' Only the record with the supplied JobStatusID is returned, sorted as specified.
    ''' </summary>
    ''' <returns>A strongly-typed DataSet containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus
        Try
            ' strOrderBy becomes part of the statement text. For example, "[JobStatusName]
            ' DESC" gives "... WHERE [JobStatusID] = @JobStatusID ORDER BY [JobStatusName]
            ' DESC". An empty value leaves a bare ORDER BY, which SQL Server rejects, and the
            ' caller sees an ApplicationException.
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID ORDER BY " _
                & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the SQL type from the Guid, so the ID is compared as a
                ' uniqueidentifier.
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dstData As New clsDstbJobStatus
                    sdaAdapter.Fill(dstData, "tbJobStatus")
                    Return dstData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataSet: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataSet. This
    ''' function always returns at most one record.
    ''' </summary>
    ''' <returns>A strongly-typed DataSet containing the results. The DataSet will contain zero or one records.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidJobStatusID As System.Guid) As clsDstbJobStatus
        ' This is the same query as GetDataSet. It filters only on JobStatusID.
        Try
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dstData As New clsDstbJobStatus()
                    sdaAdapter.Fill(dstData, "tbJobStatus")
                    Return dstData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataSet.
    ''' Only the records that pass the supplied parameter values (as an equality test,
    ''' combined with the AND operator) are returned. Unlike the other GetData() routines,
    ''' this routine requires you to pass at least one parameter. Otherwise, all records
    ''' would be returned and you should use one of the other GetData() routines instead.
    ''' </summary>
    ''' <returns>A strongly-typed DataSet containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDstbJobStatus
        ' Each parameter becomes one equality test against the column whose name matches the
        ' parameter name. The tests are joined with AND.
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' An empty ParamArray adds no condition, so the statement has no WHERE and every
            ' row in tbJobStatus is returned.
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The column name is taken from the parameter name, so the leading "@" is
                ' required to tell the two apart. Names without it are rejected before any SQL
                ' is sent.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name. "@JobStatusName" yields
                ' "[JobStatusName] = @JobStatusName".
                aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Two parameters, @JobStatusName and @IsActive, give "WHERE [JobStatusName] =
            ' @JobStatusName AND [IsActive] = @IsActive".
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The same SqlParameter objects are attached to the command. A parameter that
                ' already belongs to another SqlParameterCollection makes AddRange throw, so
                ' pass new instances on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dstData As New clsDstbJobStatus()
                    sdaAdapter.Fill(dstData, "tbJobStatus")
                    Return dstData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataSet.
    ''' Only the records that pass the supplied parameter values (as a LIKE test for text 
    ''' values, or as an equality test for other data types; combined with the AND
    ''' operator) are returned. Unlike the other GetData() routines, this routine requires
    ''' you to pass at least one parameter. Otherwise, all records would be returned and
    ''' you should use one of the other GetData() routines instead.
    ''' </summary>
    ''' <returns>A strongly-typed DataSet containing the results.</returns>
    ''' <remarks>Unlike most of the other routines, this function performs a LIKE test for String values.</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDstbJobStatus
        ' Same as GetRecord with parameters, except that String values are matched with LIKE.
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE, so the caller supplies
                ' any wildcards. For example, "Act%" matches "Active", while "Active" with no
                ' wildcard matches only that text. Any "%" or "_" in the value also acts as a
                ' wildcard. A DBNull.Value is not a String, so it gets "= @name", which
                ' matches no row under default NULL comparison.
                If TypeOf sp.Value Is String Then
                    aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters the WHERE is omitted and all rows are returned.
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dstData As New clsDstbJobStatus()
                    sdaAdapter.Fill(dstData, "tbJobStatus")
                    Return dstData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetRecord: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the database and returns the first row of the results as a strongly-typed DataRow.
    ''' </summary>
    ''' <returns>The first row of the results, or Nothing if there are none.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobStatus.clsDrtbJobStatus
        ' The function result stays Nothing unless at least one row is read.
        GetDataRow = Nothing
        Try
            ' There is no filter and no ORDER BY, so "first" means whichever row SQL Server
            ' returns first. Callers cannot rely on a particular row.
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' The transaction is attached to the command. SqlClient refuses to run a command
            ' without it while the connection has a pending local transaction. Passing Nothing
            ' is fine when there is no transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dttData As New clsDttbJobStatus()
                        ' Fill is given the typed table directly, so no table name mapping is
                        ' needed.
                        sdaAdapter.Fill(dttData)
                        ' An empty result leaves the result as Nothing instead of failing on
                        ' Rows(0).
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dttData.Rows(0), clsDrtbJobStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the first row of the results as a strongly-typed DataRow.
    ''' Only the records that pass the supplied parameter values (as an equality test,
    ''' combined with the AND operator) are considered. Unlike the other GetData() routines,
    ''' this routine requires you to pass at least one parameter. Otherwise, all records
    ''' would be returned and you should use one of the other GetData() routines instead.
    ''' </summary>
    ''' <returns>The first row of the results, or Nothing if there are none.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbtbJobStatus.clsDrtbJobStatus
        ' This overload filters like GetRecord with parameters but returns only the first
        ' matching row. It runs inside the supplied transaction.
        GetDataRow = Nothing
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' The parameter name must start with "@". The column name is formed from it by
            ' trimming "@", for example "@IsActive" gives "[IsActive] = @IsActive".
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters, every row qualifies and the first one returned is kept.
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dttData As New clsDttbJobStatus()
                        sdaAdapter.Fill(dttData)
                        ' Rows beyond the first are read but discarded. Nothing is returned
                        ' when no row matches.
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dttData.Rows(0), clsDrtbJobStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the first row of the results as a strongly-typed DataRow.
    ''' Only the records that pass the supplied parameter values (as a LIKE test for text 
    ''' values, or as an equality test for other data types; combined with the AND
    ''' operator) are considered. Unlike the other GetData() routines, this routine requires
    ''' you to pass at least one parameter. Otherwise, all records would be returned and
    ''' you should use one of the other GetData() routines instead.
    ''' </summary>
    ''' <returns>The first row of the results, or Nothing if there are none.</returns>
    ''' <remarks>Unlike most of the other routines, this function performs a LIKE test for String values.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbtbJobStatus.clsDrtbJobStatus
        ' This is the LIKE variant of the filtered GetDataRow. String values use LIKE, and
        ' other types use equality.
        GetDataRowLike = Nothing
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                ' Wildcards come from the caller's value. With "%" only the first of several
                ' matches is returned, and with no ORDER BY that row is not predictable.
                If TypeOf sp.Value Is String Then
                    aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dttData As New clsDttbJobStatus()
                        sdaAdapter.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dttData.Rows(0), clsDrtbJobStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the database and returns the result as a strongly-typed DataRow.
    ''' This function always returns at most one row.
    ''' </summary>
    ''' <returns>The row with the supplied JobStatusID, or Nothing if there is none.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidJobStatusID As System.Guid) As clsDbtbJobStatus.clsDrtbJobStatus
        ' The lookup is by JobStatusID inside the supplied transaction. It returns the first
        ' row read, or Nothing when none match.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] WHERE [JobStatusID] = @JobStatusID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The Guid parameter is compared as a uniqueidentifier.
                scCommand.Parameters.AddWithValue("@JobStatusID", guidJobStatusID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dttData As New clsDttbJobStatus()
                        sdaAdapter.Fill(dttData)
                        If dttData.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dttData.Rows(0), clsDrtbJobStatus)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataRow: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataTable.
    ''' All records are returned.
    ''' </summary>
    ''' <returns>A strongly-typed DataTable containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobStatus.clsDttbJobStatus
        ' All rows are returned unfiltered, in whatever order SQL Server produces. A new table
        ' is created on each call and owned by the caller.
        Try
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"
            ' The command joins the caller's transaction so the read runs inside it. Nothing
            ' means no transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dttData As New clsDttbJobStatus()
                    sdaAdapter.Fill(dttData)
                    Return dttData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataTable.
    ''' All records are returned, sorted as specified.
    ''' </summary>
    ''' <returns>A strongly-typed DataTable containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbtbJobStatus.clsDttbJobStatus
        ' All rows are returned, sorted by strOrderBy.
        Try
            ' strOrderBy is inserted as statement text. For example, "[IsActive] DESC,
            ' [JobStatusName]" sorts active rows first, then by name. An empty value produces
            ' an invalid statement, which surfaces as ApplicationException.
            Dim strSQL As String = _
                "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus] ORDER BY " _
                & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dttData As New clsDttbJobStatus()
                    sdaAdapter.Fill(dttData)
                    Return dttData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataTable.
    ''' Only the records that pass the supplied parameter values (as an equality test,
    ''' combined with the AND operator) are returned. Unlike the other GetData() routines,
    ''' this routine requires you to pass at least one parameter. Otherwise, all records
    ''' would be returned and you should use one of the other GetData() routines instead.
    ''' </summary>
    ''' <returns>A strongly-typed DataTable containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbtbJobStatus.clsDttbJobStatus
        ' Each parameter adds an equality test on the column of the same name, and the tests
        ' are joined with AND. An empty ParamArray returns every row.
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

            For Each sp As SqlClient.SqlParameter In aspParams
                ' Names without a leading "@" are rejected before the command is built,
                ' because the column name is derived from the parameter name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Parameter objects already held by another command's collection make AddRange
                ' throw. Use new SqlParameter instances on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dttData As New clsDttbJobStatus()
                    sdaAdapter.Fill(dttData)
                    Return dttData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects data from the database and returns the results in a strongly-typed DataTable.
    ''' Only the records that pass the supplied parameter values (as an equality test,
    ''' combined with the AND operator) are returned. Unlike the other GetData() routines,
    ''' this routine requires you to pass at least one parameter. Otherwise, all records
    ''' would be returned and you should use one of the other GetData() routines instead.
    ''' All records are returned, sorted as specified.
    ''' </summary>
    ''' <returns>A strongly-typed DataTable containing the results.</returns>
    ''' <remarks></remarks>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbtbJobStatus.clsDttbJobStatus
        ' Filters like GetDataTable with parameters, then sorts by strOrderBy. An empty
        ' ParamArray returns every row, sorted.
        Try
            Dim aryWheres As New List(Of String)
            Dim strSQL As String = "SELECT [JobStatusID], [JobStatusName], [IsActive] FROM [tbJobStatus]"

            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & sp.ParameterName)
                End If
                ' "@JobStatusName" becomes "[JobStatusName] = @JobStatusName".
                aryWheres.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If aryWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWheres.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the optional WHERE, because SQL requires that
            ' order. With @IsActive and "[JobStatusName]" the statement ends "WHERE [IsActive]
            ' = @IsActive ORDER BY [JobStatusName]".
            strSQL &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dttData As New clsDttbJobStatus()
                    sdaAdapter.Fill(dttData)
                    Return dttData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbtbJobStatus.GetDataTable: Error retrieving data from table ""tbJobStatus"": " _
                & ex.Message, ex)
        End Try
    End Function
End Class
