' Reads rows of the tbTasks table into typed containers: a clsDstbTasks data set, a clsDttbTasks
' table or a single clsDrtbTasks row. Every query selects the same nine columns. Optional filters
' are built from SqlParameter names: each parameter becomes one column comparison, and the
' comparisons are joined with AND. Optional sort orders must pass CheckTasksOrderBy before being
' appended. Data-set methods open and close their own connection from g_strConnectionString, while
' methods taking an SqlConnection run on the caller's connection. Any failure except a thread
' abort is rethrown as an ApplicationException with the original as inner exception.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbtbTasks
    ''' <summary>
    ''' Guards the ORDER BY text, which is concatenated into SQL rather than parameterised. Each
    ''' comma-separated part must be a known column name, optionally in brackets, followed by an
    ''' optional ASC or DESC; anything else throws.
    ''' </summary>
    Private Shared Function CheckTasksOrderBy(ByVal strOrderBy As String) As String
        ' Same nine columns as the SELECT lists below, so a sort can only name a selected column;
        ' a column added to the queries must also be added here to be sortable.
        Dim astrColumns As String() = {"TaskID", "ProjectKey", "TaskName", "TaskStartTime", "TaskDuration", "ParentTaskID", "TaskPercentComplele", "AllProperties", "RigName"}
        ' Example: "TaskName DESC, [TaskStartTime]" splits into "TaskName DESC" and "
        ' [TaskStartTime]". Trimming and RemoveEmptyEntries turn these into ["TaskName","DESC"]
        ' and ["[TaskStartTime]"], and both pass.
        For Each strPart As String In strOrderBy.Split(","c)
            Dim astrWords As String() = strPart.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' An empty string, or a trailing comma as in "TaskName,", yields a part with zero
            ' words and throws; three words such as "TaskName DESC X" also throw.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Only outer brackets are stripped, and the name match ignores case, so "[taskname]"
            ' is accepted.
            If Not astrColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The direction word is compared case-insensitively, so "desc" passes.
            If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        ' Returns the input unchanged, so brackets and letter case reach the SQL exactly as the
        ' caller wrote them.
        Return strOrderBy
    End Function
    ''' <summary>
    ''' Filters like GetRecordLike, then sorts by the validated strOrderBy. With no parameters it
    ''' returns every row in the requested order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDstbTasks
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' The name does two jobs: stripped of '@' it becomes the column name, and
                ' unchanged it is the SQL placeholder bound below. A missing '@' therefore throws
                ' before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with LIKE so callers can pass wildcards. A value
                ' "Drill%" under "@TaskName" gives "[TaskName] LIKE @TaskName". A Guid under
                ' "@ProjectKey" gives "[ProjectKey] = @ProjectKey".
                If TypeOf spParam.Value Is String Then
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause at all, not an empty one.
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            ' ORDER BY must follow WHERE. An invalid or Nothing order string fails inside this Try
            ' and reaches the caller as the wrapped ApplicationException.
            strSql &= " ORDER BY " & CheckTasksOrderBy(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' The caller's own parameter objects are attached. An SqlParameter can belong
                    ' to only one parameter collection at a time, so callers must pass objects not
                    ' already added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsDstbTasks
                        ' Rows go into the data set's table named "tbTasks". No matching rows is
                        ' an empty result, not an error.
                        sdaAdapter.Fill(GetDataSetLikeSort, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; every other exception falls to the next
            ' handler and is rewrapped.
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Selects rows whose TaskID equals guidTaskID on a connection opened and closed here. An
    ''' unmatched id returns an empty data set rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidTaskID As Guid) As clsDstbTasks
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' AddWithValue infers the SQL type from the Guid argument.
                    scCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetDataSet = New clsDstbTasks
                        sdaAdapter.Fill(GetDataSet, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Same id filter as GetDataSet, with the validated sort appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidTaskID As Guid) As clsDstbTasks
        Try
            ' CheckTasksOrderBy runs while the string is built, so a bad sort throws before a
            ' connection is opened.
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID ORDER BY " & CheckTasksOrderBy(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsDstbTasks
                        sdaAdapter.Fill(GetDataSetSort, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query as GetDataSet(Guid); only the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidTaskID As Guid) As clsDstbTasks
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetRecord = New clsDstbTasks
                        sdaAdapter.Fill(GetRecord, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Every parameter is compared with "=", even strings, so wildcard characters in values are
    ''' matched literally, unlike GetRecordLike.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDstbTasks
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@TaskName" with value "Pump" gives "[TaskName] = @TaskName", bound to
                ' "Pump".
                lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With zero parameters the query returns the whole table.
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetRecord = New clsDstbTasks
                        sdaAdapter.Fill(GetRecord, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' String-valued parameters use LIKE and all others use "=", so one call can mix pattern and
    ''' exact filters, all joined with AND.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDstbTasks
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            Using scConnection As SqlConnection = New SqlConnection(g_strConnectionString)
                scConnection.Open()
                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDstbTasks
                        sdaAdapter.Fill(GetRecordLike, "tbTasks")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first row of an unfiltered, unsorted query, so which row comes first is up to
    ''' the server. Uses the caller's connection and never opens or closes it itself.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbtbTasks.clsDrtbTasks
        ' Stays Nothing when the table has no rows.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The returned row still belongs to this table through its Table property;
                    ' only the first row is kept.
                    Using dttResult As clsDbtbTasks.clsDttbTasks = New clsDbtbTasks.clsDttbTasks
                        sdaAdapter.Fill(dttResult)
                        If dttResult.Rows.Count > 0 Then
                            ' The cast relies on clsDttbTasks producing clsDrtbTasks rows. A
                            ' failed cast would surface as the wrapped ApplicationException below.
                            GetDataRow = DirectCast(dttResult.Rows(0), clsDbtbTasks.clsDrtbTasks)
                        End If
                    End Using
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Exact-match filter, as in GetRecord(ParamArray), but on the caller's connection, returning
    ''' only the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDbtbTasks.clsDrtbTasks
        GetDataRow = Nothing
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dttResult As clsDbtbTasks.clsDttbTasks = New clsDbtbTasks.clsDttbTasks
                        sdaAdapter.Fill(dttResult)
                        If dttResult.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dttResult.Rows(0), clsDbtbTasks.clsDrtbTasks)
                        End If
                    End Using
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' LIKE-for-strings filter, as in GetRecordLike, on the caller's connection. With several
    ''' matches only the first row returned by the server is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDbtbTasks.clsDrtbTasks
        GetDataRowLike = Nothing
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Without parameters this degenerates to the unfiltered GetDataRow(SqlConnection)
            ' query.
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dttResult As clsDbtbTasks.clsDttbTasks = New clsDbtbTasks.clsDttbTasks
                        sdaAdapter.Fill(dttResult)
                        If dttResult.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dttResult.Rows(0), clsDbtbTasks.clsDrtbTasks)
                        End If
                    End Using
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Fetches by TaskID on the caller's connection. An unmatched id returns Nothing rather than
    ''' throwing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal guidTaskID As Guid) As clsDbtbTasks.clsDrtbTasks
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dttResult As clsDbtbTasks.clsDttbTasks = New clsDbtbTasks.clsDttbTasks
                        sdaAdapter.Fill(dttResult)
                        If dttResult.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dttResult.Rows(0), clsDbtbTasks.clsDrtbTasks)
                        End If
                    End Using
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row of tbTasks in a new clsDttbTasks. The caller supplies and owns the
    ''' connection.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbtbTasks.clsDttbTasks
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but
            ' leaves an already open connection open, so the caller controls the connection state.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbtbTasks.clsDttbTasks
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Note the argument order: sort text first, connection second. The sort is validated before
    ''' the command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbtbTasks.clsDttbTasks
        Try
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] ORDER BY " & CheckTasksOrderBy(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDbtbTasks.clsDttbTasks
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
    ''' <summary>
    ''' Exact-match filter returning all matching rows as a table on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDbtbTasks.clsDttbTasks
        Try
            Dim lstWhereConditions As New List(Of String)
            Dim strSql As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The same parameter objects named in the WHERE text are bound to the command below,
            ' so each placeholder has exactly one value.
            If lstWhereConditions.Count > 0 Then strSql &= " WHERE " & Join(lstWhereConditions.ToArray(), " AND ")
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDbtbTasks.clsDttbTasks
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch oExc As Threading.ThreadAbortException
            Throw
        Catch oExc As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & oExc.Message, oExc)
        End Try
    End Function
End Class
