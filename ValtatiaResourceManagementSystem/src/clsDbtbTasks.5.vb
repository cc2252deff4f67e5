' Reads rows of the tbTasks table into clsDttbTasks or clsDstbTasks objects through SqlClient.
' Every query function builds one SELECT of the same nine columns and fills the result with a
' SqlDataAdapter. Filters come either from a single task GUID bound as @TaskID, or from a
' ParamArray of SqlParameters whose names, minus the '@', become the filtered column names and are
' joined with AND. The Like variants compare String values with LIKE and all other values with =.
' The Sort variants pass the caller's ORDER BY text through ValidatedOrderByColumns before
' appending it, and any failure except a thread abort is rethrown as an ApplicationException that
' keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbtbTasks


    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbTasks
        Try
            ' The order list is validated before any SQL is built, so an invalid or Nothing order
            ' list throws at once. Because this happens inside the Try, that ApplicationException
            ' is then wrapped again by the outer catch.
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            Dim lstWhere As New List(Of String) ' This same block of code is in GetDataTableSort(), GetDataSet() and GetDataSetSort().
            ' The column list is identical in every query here, so a column added to tbTasks must
            ' be added to each SELECT, and to astrOrderByColumns if it is to be sortable.
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The same name serves as both the placeholder and, after trimming, the column
                ' name. A name such as "ProjectKey" without '@' therefore throws here before any
                ' query runs, and that exception is also wrapped by the outer catch.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@TaskName" gives the condition
                ' "[TaskName] = @TaskName". A name that matches no column makes the server reject
                ' the statement, and that error surfaces through the catch below.
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. Two
                ' parameters, @ProjectKey and @RigName, give "WHERE [ProjectKey] = @ProjectKey AND
                ' [RigName] = @RigName".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The ORDER BY must follow the WHERE clause, which is why it is appended only after
            ' the loop has finished.
            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dttb As New clsDttbTasks
                    ' Fill opens scConnection if it is closed and closes it again afterwards; a
                    ' connection that is already open is left open. A query with no matching rows
                    ' fills an empty table rather than failing.
                    adap.Fill(dttb)
                    ' The value is returned from inside the Using blocks, so the adapter and
                    ' command are disposed on the way out, while the filled table remains usable.
                    Return dttb
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped in the
            ' ApplicationException below.
            Throw

        Catch exp As Exception
            ' Every other failure, including the validation errors raised above, is wrapped with
            ' the table name and the original message, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbTasks
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String) ' This same block of code is in GetDataTableLike(), GetDataSetLike() and GetDataSetLikeSort().
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A value of Nothing or DBNull is not a String and so gets =.
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' With no ORDER BY, rows come back in whatever order the server chooses.
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dttb As New clsDttbTasks
                    adap.Fill(dttb)
                    Return dttb
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function


    ''' <summary>
    ''' Combines the LIKE/= filter rules of GetDataTableLike with the validated ordering of
    ''' GetDataTableSort. For the same parameters it returns the same rows as GetDataTableLike, only
    ''' in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDttbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' This is appended after the optional WHERE clause. With no parameters, the query
            ' returns the full table in the requested order.
            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dttb As New clsDttbTasks
                    adap.Fill(dttb)
                    Return dttb
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function


    ''' <summary>
    ''' Returns the tbTasks rows whose TaskID equals guidTaskID. An ID with no matching row gives an
    ''' empty table, not an exception.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal guidTaskID As System.Guid) As clsDttbTasks
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " WHERE " & _
                    "[TaskID] = @TaskID"
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Parameter values
                cmd.Parameters.AddWithValue("@TaskID", guidTaskID)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dttb As New clsDttbTasks
                    adap.Fill(dttb)
                    Return dttb
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter as GetDataTable(scConnection, guidTaskID), with the validated ORDER BY
    ''' appended. Passing a Guid selects this overload. Calling GetDataTableSort with only an order
    ''' and a connection selects the ParamArray overload with an empty array instead, which returns
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal guidTaskID As System.Guid) As clsDttbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            ' Only the text rebuilt by ValidatedOrderByColumns reaches this concatenation, never
            ' the caller's raw string, because strOrderBy was reassigned at the top of the Try.
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " WHERE " & _
                    "[TaskID] = @TaskID" & _
                " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Parameter values
                cmd.Parameters.AddWithValue("@TaskID", guidTaskID)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dttb As New clsDttbTasks
                    adap.Fill(dttb)
                    Return dttb
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function


    ''' <summary>
    ''' Loads the whole table, unfiltered and unordered, into a new clsDstbTasks.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDstbTasks
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    ' Filling with a source table name maps the result into the DataTable of that
                    ' name in the data set, so the returned set holds its rows under "tbTasks".
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table as a data set, in the validated order; no filter parameters are
    ''' taken.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection) As clsDstbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' The data set counterpart of the equality filter in GetDataTableSort, without ordering. With
    ''' no parameters it runs the same statement as GetDataSet(scConnection).
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbTasks
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter plus validated ordering and returns a data set. The order is
    ''' checked before the WHERE list is built, so an invalid sort fails even when every parameter
    ''' is well formed.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Added once, after the WHERE list, so that the clauses run SELECT, FROM, WHERE, ORDER
            ' BY.
            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' The data set form of GetDataTableLike: LIKE for String values, = for all others, joined with
    ''' AND, with no ordering.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbTasks
        Try
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' A String value such as "%pump%" produces "[TaskName] LIKE @TaskName" and so
                ' matches names that contain pump. An Integer or Guid value produces an equality
                ' test instead.
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' The data set form of GetDataTableLikeSort; the validated order is appended after any LIKE or
    ''' = conditions.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDstbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]"

            ' Add each parameter to the WHERE condition.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Create the parameters belonging to the WHERE clause.
                cmd.Parameters.AddRange(aspParams)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set holding the tbTasks rows whose TaskID equals guidTaskID, under the table
    ''' name "tbTasks".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal guidTaskID As System.Guid) As clsDstbTasks
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " WHERE " & _
                    "[TaskID] = @TaskID"
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Parameter values
                cmd.Parameters.AddWithValue("@TaskID", guidTaskID)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same single-ID lookup with the validated order appended. An invalid order
    ''' string still throws even though the filter is by one ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal guidTaskID As System.Guid) As clsDstbTasks
        Try
            strOrderBy = ValidatedOrderByColumns(strOrderBy)
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " WHERE " & _
                    "[TaskID] = @TaskID" & _
                " ORDER BY " & strOrderBy
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Parameter values
                cmd.Parameters.AddWithValue("@TaskID", guidTaskID)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same statement, binding and fill as GetDataSet(scConnection, guidTaskID); only the
    ''' prefix of its error message differs. A missing ID gives a data set whose tbTasks table has
    ''' no rows, so callers check the row count rather than catch an error.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal guidTaskID As System.Guid) As clsDstbTasks
        Try
            Dim strSQL As String
            strSQL = "SELECT " & _
                "[TaskID], " & _
                "[ProjectKey], " & _
                "[TaskName], " & _
                "[TaskStartTime], " & _
                "[TaskDuration], " & _
                "[ParentTaskID], " & _
                "[TaskPercentComplele], " & _
                "[AllProperties], " & _
                "[RigName] " & _
                "FROM [tbTasks]" & _
                " WHERE " & _
                    "[TaskID] = @TaskID"
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Parameter values
                cmd.Parameters.AddWithValue("@TaskID", guidTaskID)

                Using adap As New SqlClient.SqlDataAdapter(cmd)
                    Dim dset As New clsDstbTasks
                    adap.Fill(dset, "tbTasks")
                    Return dset
                End Using ' adap
            End Using ' cmd

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' The whitelist of sortable columns, which are the same nine columns every SELECT here
    ''' returns. A matched term is always rebuilt from this spelling, so the caller's casing never
    ''' reaches the SQL.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = { _
        "TaskID", "ProjectKey", "TaskName", "TaskStartTime", "TaskDuration", _
        "ParentTaskID", "TaskPercentComplele", "AllProperties", "RigName"}

    ' Rebuilds an ORDER BY list from column names of tbTasks, each optionally followed by ASC or DESC.
    Private Shared Function ValidatedOrderByColumns(ByVal strOrderBy As String) As String
        ' This check rejects only Nothing. An empty string passes here but yields one empty term,
        ' which then fails the part count below.
        If strOrderBy Is Nothing Then Throw New ApplicationException("ORDER BY clause missing.")
        Dim lstTerms As New List(Of String)
        ' Terms are split on commas only. A trailing comma, as in "TaskName,", leaves an empty
        ' last term, and that term throws.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Any whitespace separates the column from its direction, and RemoveEmptyEntries lets
            ' several spaces or line breaks count as a single gap.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Each term must be either a column alone or a column plus one word. "TaskName DESC
            ' NULLS" has three parts and is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY term: " & strTerm)
            Dim strColumn As String = astrParts(0)
            ' One pair of surrounding brackets is removed, so "[RigName]" is accepted like
            ' "RigName". "[]" is too short to strip and then matches no column.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The comparison uses ordinal rules and ignores case. Array.Find returns Nothing when
            ' no entry matches, and the next line turns that into an error.
            Dim strMatch As String = Array.Find(astrOrderByColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid ORDER BY column: " & astrParts(0))
            ' The output always re-brackets the whitelisted name, so "taskname" becomes
            ' "[TaskName]".
            Dim strResult As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased before the check, so "desc" and "Desc" both become
                ' "DESC"; any other word throws.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid ORDER BY direction: " & astrParts(1))
                strResult &= " " & strDirection
            End If
            lstTerms.Add(strResult)
        Next
        ' For example, " taskname desc , [RigName]" yields the terms "[TaskName] DESC" and
        ' "[RigName]", which are returned as "[TaskName] DESC, [RigName]".
        Return Join(lstTerms.ToArray, ", ")
    End Function

End Class
