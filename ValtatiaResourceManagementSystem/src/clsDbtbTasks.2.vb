' Provides shared data-access routines for the tbTasks table in SQL Server. Overloads update one
' task row by TaskID, writing either every column or only the columns named by caller-supplied
' SqlParameter objects, and queries read rows into the typed clsDttbTasks and clsDrtbTasks
' classes. There are three Update styles: one opens its own connection from g_strConnectionString,
' one runs on a caller-supplied connection, and one also enlists in a caller-supplied transaction;
' every read method opens its own connection. Partial updates and filtered reads build SQL text
' from parameter names, so each name must be '@' plus a real column name, while the values always
' travel as parameters. ThreadAbortException is rethrown unchanged, and any other error is wrapped
' in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbtbTasks

    ''' <summary>
    ''' Update one or more values in an existing record in table "tbTasks".
    ''' </summary>
    ''' <remarks>Use this method to update a partial set of values.  The record to be updated is identified by its primary key value(s).</remarks>
    Friend Overloads Shared Sub Update(ByVal guidTaskID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' Collects one "[Column] = @Column" fragment per supplied parameter; the fragments are
        ' later joined with commas into the SET clause.
        Dim aColumnEqualsParameterList As New List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                ' The column name comes from the parameter name with '@' removed, so a name
                ' without '@' is rejected before any connection is opened; the outer Catch then
                ' wraps this exception like any other.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' For example, a parameter named "@TaskName" yields "[TaskName] = @TaskName".
                aColumnEqualsParameterList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With "@TaskName" and "@RigName" supplied, this gives "UPDATE [tbTasks] SET
            ' [TaskName] = @TaskName, [RigName] = @RigName WHERE [TaskID] = @TaskID".
            Dim strSQL As String = "UPDATE [tbTasks] SET " & String.Join(", ", aColumnEqualsParameterList.ToArray()) & " WHERE [TaskID] = @TaskID"

            ' This overload owns its connection: it is opened and closed within the call, and no
            ' transaction is involved.
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    ' The key parameter is added here, so callers pass only the columns to change,
                    ' not @TaskID itself.
                    cmdDb.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                    ' The caller's SqlParameter objects are attached directly, so their SqlDbType,
                    ' size and value are whatever the caller set.
                    cmdDb.Parameters.AddRange(aspParams)
                    ' The affected-row count is ignored, so a TaskID with no matching row updates
                    ' nothing and returns normally.
                    cmdDb.ExecuteNonQuery()
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown as-is so callers still see a thread abort rather than an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' Any other failure, including the missing-'@' check above, is reported with the table
            ' name and the original exception kept as InnerException.
            Throw New ApplicationException("clsDbtbTasks.Update: Error updating record in table ""tbTasks"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update all values in an existing record in table "tbTasks".
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidTaskID As Guid, ByVal strProjectKey As String, ByVal strTaskName As String, ByVal dtTaskStartTime As Nullable(Of Date), ByVal strTaskDuration As String, ByVal guidParentTaskID As Nullable(Of Guid), ByVal intTaskPercentComplele As Nullable(Of Integer), ByVal abytAllProperties As Byte(), ByVal strRigName As String)

        ' Every non-key column is written on each call, so passing Nothing for an argument sets
        ' that column to NULL instead of leaving it unchanged.
        Const strSQL As String = "UPDATE [tbTasks] SET [ProjectKey] = @ProjectKey, [TaskName] = @TaskName, [TaskStartTime] = @TaskStartTime, [TaskDuration] = @TaskDuration, [ParentTaskID] = @ParentTaskID, [TaskPercentComplele] = @TaskPercentComplele, [AllProperties] = @AllProperties, [RigName] = @RigName WHERE [TaskID] = @TaskID"


        Try
            ' The caller's connection is used as given: it must already be open, and it is not
            ' closed here, so the caller can run further commands on it.
            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                ' Nothing is mapped to DBNull.Value because SqlClient treats a parameter whose
                ' Value is Nothing as not supplied, and the command fails instead of writing NULL.
                If strProjectKey Is Nothing Then
                    cmdDb.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdDb.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                ' A Nullable without a value becomes NULL; otherwise the boxed Date is sent as a
                ' DateTime parameter.
                If Not dtTaskStartTime.HasValue Then
                    cmdDb.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdDb.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                ' Same pattern for the parent key: no value writes NULL, otherwise the Guid is
                ' sent as UniqueIdentifier.
                If Not guidParentTaskID.HasValue Then
                    cmdDb.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdDb.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                ' The byte array is sent as an Image parameter; Nothing clears the column to NULL.
                If abytAllProperties Is Nothing Then
                    cmdDb.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdDb.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' As with the other overloads, a missing TaskID updates zero rows without raising
                ' an error.
                cmdDb.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.Update: Error updating record in table ""tbTasks"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update one or more values in an existing record in table "tbTasks".
    ''' </summary>
    ''' <remarks>Use this method to update a partial set of values.  The record to be updated is identified by its primary key value(s).</remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidTaskID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds the SET clause in the same way as the overload that owns its connection, but runs
        ' the statement on the caller's open connection.
        Dim aColumnEqualsParameterList As New List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The fragment follows the same rule: "@TaskDuration" becomes "[TaskDuration] =
                ' @TaskDuration".
                aColumnEqualsParameterList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [tbTasks] SET " & String.Join(", ", aColumnEqualsParameterList.ToArray()) & " WHERE [TaskID] = @TaskID"

            ' The connection is neither opened nor closed here; its state stays under the caller's
            ' control.
            Using cmdDb As New SqlCommand(strSQL, scConnection)
                cmdDb.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                ' Caller-built parameters are attached unchanged after the key parameter.
                cmdDb.Parameters.AddRange(aspParams)
                cmdDb.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.Update: Error updating record in table ""tbTasks"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update all values in an existing record in table "tbTasks".
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidTaskID As Guid, ByVal strProjectKey As String, ByVal strTaskName As String, ByVal dtTaskStartTime As Nullable(Of Date), ByVal strTaskDuration As String, ByVal guidParentTaskID As Nullable(Of Guid), ByVal intTaskPercentComplele As Nullable(Of Integer), ByVal abytAllProperties As Byte(), ByVal strRigName As String)

        ' The statement matches the full-row update above; only the command setup differs.
        Const strSQL As String = "UPDATE [tbTasks] SET [ProjectKey] = @ProjectKey, [TaskName] = @TaskName, [TaskStartTime] = @TaskStartTime, [TaskDuration] = @TaskDuration, [ParentTaskID] = @ParentTaskID, [TaskPercentComplele] = @TaskPercentComplele, [AllProperties] = @AllProperties, [RigName] = @RigName WHERE [TaskID] = @TaskID"


        Try
            ' Passing the transaction to the command lets it run on a connection that has a
            ' pending local transaction, where SqlClient requires the command's Transaction to be
            ' set; commit and rollback are left to the caller.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                If strProjectKey Is Nothing Then
                    cmdDb.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@ProjectKey", SqlDbType.NVarChar).Value = strProjectKey
                End If
                If strTaskName Is Nothing Then
                    cmdDb.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskName", SqlDbType.NVarChar).Value = strTaskName
                End If
                If Not dtTaskStartTime.HasValue Then
                    cmdDb.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskStartTime", SqlDbType.DateTime).Value = dtTaskStartTime
                End If
                If strTaskDuration Is Nothing Then
                    cmdDb.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskDuration", SqlDbType.NVarChar).Value = strTaskDuration
                End If
                If Not guidParentTaskID.HasValue Then
                    cmdDb.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@ParentTaskID", SqlDbType.UniqueIdentifier).Value = guidParentTaskID
                End If
                If Not intTaskPercentComplele.HasValue Then
                    cmdDb.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TaskPercentComplele", SqlDbType.Int).Value = intTaskPercentComplele
                End If
                If abytAllProperties Is Nothing Then
                    cmdDb.Parameters.Add("@AllProperties", SqlDbType.Image).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@AllProperties", SqlDbType.Image).Value = abytAllProperties
                End If
                If strRigName Is Nothing Then
                    cmdDb.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@RigName", SqlDbType.NVarChar).Value = strRigName
                End If
                ' The update becomes permanent only when the caller commits stTransaction.
                cmdDb.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.Update: Error updating record in table ""tbTasks"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update one or more values in an existing record in table "tbTasks".
    ''' </summary>
    ''' <remarks>Use this method to update a partial set of values.  The record to be updated is identified by its primary key value(s).</remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidTaskID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' This is the partial-update form that runs inside the caller's transaction; the
        ' clause-building rules are the same as in the other partial overloads.
        Dim aColumnEqualsParameterList As New List(Of String)
        Try
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                aColumnEqualsParameterList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [tbTasks] SET " & String.Join(", ", aColumnEqualsParameterList.ToArray()) & " WHERE [TaskID] = @TaskID"

            ' The command joins stTransaction, so this update commits or rolls back together with
            ' the caller's other statements.
            Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdDb.Parameters.Add("@TaskID", SqlDbType.UniqueIdentifier).Value = guidTaskID
                cmdDb.Parameters.AddRange(aspParams)
                cmdDb.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.Update: Error updating record in table ""tbTasks"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve a single record as a clsDrtbTasks object
    ''' </summary>
    ''' <remarks>Returns Nothing if not record is found</remarks>
    Friend Shared Function GetDataRow() As clsDrtbTasks
        ' There is no WHERE or ORDER BY, so the method returns whichever row the server yields
        ' first, or Nothing if the table is empty.
        Dim drtbTasks As clsDrtbTasks = Nothing
        Const strSQL As String = "" _
         & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
         & "FROM [tbTasks]"
        Try
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        ' Filling the typed table is what allows the first row to be cast to
                        ' clsDrtbTasks below.
                        Using dttbTasks As New clsDttbTasks
                            daDb.Fill(dttbTasks)
                            If dttbTasks.Rows.Count > 0 Then
                                ' Only the first row is kept; any further rows are discarded with
                                ' the table.
                                drtbTasks = CType(dttbTasks.Rows(0), clsDrtbTasks)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        ' This is Nothing when the query returned no rows.
        Return drtbTasks
    End Function

    ''' <summary>
    ''' Retrieve a single record as a clsDrtbTasks object
    ''' </summary>
    ''' <remarks>Returns Nothing if not record is found</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbTasks
        Dim drtbTasks As clsDrtbTasks = Nothing
        Try
            ' Each parameter adds one equality test, and the tests are combined with AND, so a row
            ' must match all of them.
            Dim astrWhereClauseParts As New List(Of String)
            Dim strSQL As String = "" _
             & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
             & "FROM [tbTasks]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@ProjectKey" filters on
                ' [ProjectKey].
                astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & " = " & spParameter.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and the method behaves like the
            ' parameterless GetDataRow.
            If astrWhereClauseParts.Count > 0 Then
                ' For "@ProjectKey" and "@RigName" this appends " WHERE [ProjectKey] = @ProjectKey
                ' AND [RigName] = @RigName".
                strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray, " AND ")
            End If

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    ' The same parameter objects that named the columns supply the filter values.
                    cmdDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dttbTasks As New clsDttbTasks
                            daDb.Fill(dttbTasks)
                            If dttbTasks.Rows.Count > 0 Then
                                ' When several rows match, only the first is returned, and with no
                                ' ORDER BY which row that is is not fixed.
                                drtbTasks = CType(dttbTasks.Rows(0), clsDrtbTasks)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        Return drtbTasks
    End Function

    ''' <summary>
    ''' Retrieve a single record as a clsDrtbTasks object
    ''' </summary>
    ''' <remarks>Returns Nothing if not record is found</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrtbTasks
        Dim drtbTasks As clsDrtbTasks = Nothing
        Try
            ' The filter is built as in GetDataRow, except that string values are matched with
            ' LIKE.
            Dim astrWhereClauseParts As New List(Of String)
            Dim strSQL As String = "" _
             & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
             & "FROM [tbTasks]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' LIKE is chosen by the runtime type of the value, not by SqlDbType. No wildcards
                ' are added, so a value of "Rig%" matches names starting with "Rig", while "Rig"
                ' matches only an exact (collation-dependent) equal.
                If TypeOf spParameter.Value Is String Then   ' If parameter is a text column - use "LIKE" comparison.
                    astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & " LIKE " & spParameter.ParameterName)
                Else   ' Parameter is not a text column - use equality ("=") comparison.
                    ' Guid, Integer, Date, DBNull and Nothing values take this branch; under SQL
                    ' Server's default null handling, "= NULL" matches no row.
                    astrWhereClauseParts.Add("[" & spParameter.ParameterName.Trim("@"c) & "]" & " = " & spParameter.ParameterName)
                End If
            Next
            If astrWhereClauseParts.Count > 0 Then
                ' A mixed filter such as "@TaskName"="A%" and "@TaskPercentComplele"=100 gives
                ' "[TaskName] LIKE @TaskName AND [TaskPercentComplele] = @TaskPercentComplele".
                strSQL &= " WHERE " & Join(astrWhereClauseParts.ToArray, " AND ")
            End If

            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    cmdDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dttbTasks As New clsDttbTasks
                            daDb.Fill(dttbTasks)
                            If dttbTasks.Rows.Count > 0 Then
                                ' Only the first matching row is returned; Nothing means no row
                                ' matched.
                                drtbTasks = CType(dttbTasks.Rows(0), clsDrtbTasks)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        Return drtbTasks
    End Function

    ''' <summary>
    ''' Retrieve a single record as a clsDrtbTasks object
    ''' </summary>
    ''' <remarks>Returns Nothing if not record is found</remarks>
    Friend Shared Function GetDataRow(ByVal guidTaskID As Guid) As clsDrtbTasks
        Dim drtbTasks As clsDrtbTasks = Nothing
        ' The query filters on the primary key, so at most one row is expected.
        Const strSQL As String = "" _
         & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
         & "FROM [tbTasks] " _
         & "WHERE [TaskID] = @TaskID"
        Try
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    ' AddWithValue infers UniqueIdentifier from the Guid argument, so no explicit
                    ' type is needed here.
                    cmdDb.Parameters.AddWithValue("@TaskID", guidTaskID)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        Using dttbTasks As New clsDttbTasks
                            daDb.Fill(dttbTasks)
                            If dttbTasks.Rows.Count > 0 Then
                                ' The row is cast to the typed row class produced by clsDttbTasks.
                                drtbTasks = CType(dttbTasks.Rows(0), clsDrtbTasks)
                            End If
                        End Using
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataRow: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        ' This returns Nothing when no task has the given TaskID.
        Return drtbTasks
    End Function

    ''' <summary>Retrieve a all records in a Datatable</summary>
    Friend Shared Function GetDataTable() As clsDttbTasks
        ' The table is not wrapped in a Using block because it is handed to the caller, who then
        ' owns it.
        Dim dttbTasks As clsDttbTasks
        Const strSQL As String = "" _
         & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
         & "FROM [tbTasks]"
        Try
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        dttbTasks = New clsDttbTasks()
                        ' Fill loads every row of tbTasks, including the AllProperties binary
                        ' column, in whatever order the server returns them.
                        daDb.Fill(dttbTasks)
                    End Using
                End Using
                ' The connection is closed before the filled table is returned; the table holds
                ' its own copy of the data.
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        ' When Fill fails, the Catch throws before this line, so an unassigned table is never
        ' returned.
        Return dttbTasks
    End Function

    ''' <summary>Retrieve a all records in a Datatable</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDttbTasks
        ' Returns all rows in the order given by strOrderBy, which is spliced into the SQL text
        ' rather than passed as a parameter.
        Dim dttbTasks As clsDttbTasks
        Try
            ' Only column names, brackets, commas, dots and sort keywords are allowed in the sort expression.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' Raised inside the Try, so the caller receives it wrapped in a second
                ' ApplicationException with the original as InnerException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strSQL As String = "" _
             & "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] " _
             & "FROM [tbTasks] " _
             & "ORDER BY " & strOrderBy
            Using cnDB As New SqlConnection(g_strConnectionString)
                cnDB.Open()
                Using cmdDb As New SqlCommand(strSQL, cnDB)
                    Using daDb As New SqlDataAdapter(cmdDb)
                        ' A new typed table receives the rows in the requested order.
                        dttbTasks = New clsDttbTasks()
                        daDb.Fill(dttbTasks)
                    End Using
                End Using
                cnDB.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & Ex.Message, Ex)
        End Try
        ' The caller owns the returned table; the connection is already closed by this point.
        Return dttbTasks
    End Function

End Class
