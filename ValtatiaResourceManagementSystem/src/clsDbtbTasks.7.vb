' Reads and deletes rows of the tbTasks table through SqlClient, and every member is Shared, so
' callers use the class without creating an instance. Each read builds a SELECT over the same nine
' columns, binds its values as parameters, and fills a new clsDttbTasks or clsDstbTasks through a
' SqlDataAdapter on the caller's connection and transaction; the data set variants put the rows in
' a table named "tbTasks". Overloads that take a ParamArray turn each SqlParameter into one column
' comparison, using the parameter name without its "@" as the column name, and the Sort variants
' append the caller's ORDER BY text as given. Every method lets ThreadAbortException pass
' unchanged and wraps any other failure in an ApplicationException that carries the original as
' InnerException.
Partial Friend NotInheritable Class clsDbtbTasks
    Inherits Object

#Region " Methods "

    ''' <summary>
    ''' Loads a DataTable from the tbTasks.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidTaskID As Guid) As clsDttbTasks

        ' Only rows whose TaskID equals the argument are selected; when none matches, Fill leaves
        ' the new table empty and the method still returns it rather than Nothing or an error.
        Const strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"

        ' Declared outside the Try so the Using block below owns its disposal once it is created.
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            ' The transaction is passed because SqlClient refuses to run a command on a connection
            ' with a pending local transaction unless the command is enlisted in it; Nothing is
            ' accepted when no transaction is active.
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' AddWithValue infers the SQL type from the Guid, so the value is sent as a
                ' uniqueidentifier and never becomes part of the SQL text.
                scSelectCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    ' The return value is created just before Fill; if Fill throws, control leaves
                    ' through the Catch, so the caller never receives a partly filled table.
                    GetDataTable = New clsDttbTasks
                    ' Fill opens a closed connection and closes it again afterwards, but one that
                    ' is already open (required when a transaction is passed) is left open for the
                    ' caller.
                    daTasks.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not disguised as a data error by the
            ' general handler below.
            Throw
        Catch ex As Exception
            ' The wrapper keeps the provider's message in its own text and the original exception
            ' as InnerException, so callers can still inspect SqlException details.
            Throw New System.ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidTaskID As Guid) As clsDttbTasks

        ' The order text is appended verbatim after the parameterised WHERE, so it must be a valid
        ' ORDER BY list; for example "[TaskName] DESC" yields "... WHERE [TaskID] = @TaskID ORDER
        ' BY [TaskName] DESC", while an empty string leaves "ORDER BY " with nothing after it,
        ' which fails when Fill runs and is wrapped by the Catch.
        Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID ORDER BY " & strOrderBy
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                scSelectCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataTableSort = New clsDttbTasks
                    daTasks.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataTable: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet from one tbTasks.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbTasks

        ' No WHERE clause, so every row of tbTasks is loaded in whatever order the server returns.
        Const strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"

        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSet = New clsDstbTasks
                    ' Rows are placed in the data set's table named "tbTasks"; Fill creates a
                    ' table by that name if the data set has none.
                    daTasks.Fill(GetDataSet, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet from one tbTasks.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDstbTasks

        ' Same whole-table read as GetDataSet, with the caller's order text appended verbatim; an
        ' empty strOrderBy gives an SQL syntax error that surfaces as a wrapped
        ' ApplicationException.
        Dim strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] ORDER BY " & strOrderBy
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSetSort = New clsDstbTasks
                    daTasks.Fill(GetDataSetSort, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE clause from table tbTasks.
    ''' The paPrms() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE criteria.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Collects one "[Column] = @Column" condition per supplied parameter; they are combined
        ' with AND further down.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                ' The leading "@" is required because the same name serves both as the placeholder
                ' in the SQL text and, once stripped, as the column name. The exception thrown
                ' here is raised inside the Try, so the caller receives it wrapped in a second
                ' ApplicationException.
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                Else
                    ' Trim removes "@" from both ends of the name; for example "@ProjectKey"
                    ' produces "[ProjectKey] = @ProjectKey", so a parameter name must match a
                    ' tbTasks column exactly or the query fails at Fill.
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            ' With no parameters no WHERE is added and every row is returned, as in the
            ' parameterless overload; with "@ProjectKey" and "@RigName" the clause becomes "WHERE
            ' [ProjectKey] = @ProjectKey AND [RigName] = @RigName".
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' The caller's own SqlParameter objects are attached to this command, so each call
                ' needs parameters that are not already held by another command's collection,
                ' which SqlClient rejects.
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSet = New clsDstbTasks
                    daTasks.Fill(GetDataSet, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE clause from table tbTasks.
    ''' The paPrms() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE criteria.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Same AND-combined equality filter as the ParamArray GetDataSet, followed by an ORDER BY.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                ' A name without "@" aborts before any SQL runs; the resulting exception is
                ' wrapped again by the Catch below.
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                Else
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            ' Zero parameters leave the query unfiltered, so the method then returns the whole
            ' table sorted.
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            ' Appended after the WHERE because SQL requires ORDER BY to follow it; the text is
            ' inserted as given, so an empty string makes the statement invalid.
            strSQL &= " ORDER BY " & strOrderBy
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' The parameters are attached only after the SQL text is complete, and every name
                ' used in the text comes from this same array, so each placeholder has a value.
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSetSort = New clsDstbTasks
                    daTasks.Fill(GetDataSetSort, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE LIKE clause from table tbTasks.
    ''' The aspParams() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE LIKE criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Builds the same AND-combined filter as GetDataSet, except that string values are
        ' compared with LIKE.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                ElseIf TypeOf scParameter.Value Is String Then
                    ' LIKE lets the caller supply wildcards; for example TaskName "Drill%"
                    ' produces "[TaskName] LIKE @TaskName" and matches names starting with
                    ' "Drill". A value with no wildcard behaves much like equality, but "%", "_"
                    ' and "[" in the value keep their pattern meaning.
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
                Else
                    ' Non-string values keep exact matching, since LIKE is a string comparison.
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            ' Mixed conditions are joined with AND, so a row must satisfy every LIKE and every
            ' equality to be returned.
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSetLike = New clsDstbTasks
                    daTasks.Fill(GetDataSetLike, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE LIKE clause from table tbTasks.
    ''' The aspParams() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE LIKE criteria.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Same LIKE/equality filter as GetDataSetLike, followed by the caller's ORDER BY text.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                ElseIf TypeOf scParameter.Value Is String Then
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
                Else
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            ' When no parameters are passed the statement reads "FROM [tbTasks] ORDER BY ...",
            ' returning all rows sorted.
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            ' Added after the WHERE so the clause order stays valid; the text is used unchanged.
            strSQL &= " ORDER BY " & strOrderBy
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSetLikeSort = New clsDstbTasks
                    daTasks.Fill(GetDataSetLikeSort, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet from one tbTasks.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidTaskID As Guid) As clsDstbTasks

        ' Same single-TaskID query as GetDataTable, but the rows go into a data set's "tbTasks"
        ' table instead of a standalone table.
        Const strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"

        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' The Guid is bound as a parameter, so any Guid value, including one that matches
                ' no row, simply yields an empty "tbTasks" table.
                scSelectCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetDataSet = New clsDstbTasks
                    daTasks.Fill(GetDataSet, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetDataSet: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet from table tbTasks for the given TaskID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidTaskID As Guid) As clsDstbTasks

        ' Same query and result as GetDataSet by TaskID; only the method name in the error text
        ' differs.
        Const strSQL As String = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks] WHERE [TaskID] = @TaskID"

        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' No match is not an error: the returned data set then holds an empty "tbTasks"
                ' table.
                scSelectCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetRecord = New clsDstbTasks
                    daTasks.Fill(GetRecord, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE clause from table tbTasks.
    ''' The paPrms() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE criteria.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Nothing in the query limits the result to one row; every row matching all the equality
        ' conditions is returned, and no parameters at all returns the whole table.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                ' The "@" check runs before the command exists, so a bad name fails without
                ' contacting the server.
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                Else
                    ' The column name is derived from the parameter name, so "@RigName" filters on
                    ' [RigName] with "=".
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                ' The parameter objects themselves are attached, so their names must be unique
                ' within the array, since each name appears once in the WHERE text.
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetRecord = New clsDstbTasks
                    daTasks.Fill(GetRecord, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads a DataSet with a WHERE LIKE clause from table tbTasks.
    ''' The aspParams() is a ParamArray which accepts name and value pairs of SqlParameters to specify the WHERE LIKE criteria.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDstbTasks

        ' Works like GetDataSetLike: strings compare with LIKE, other values with "=", all
        ' combined with AND, and more than one row may be returned.
        Dim sblWhere As New List(Of String)
        Dim scParameter As SqlClient.SqlParameter
        Dim strSQL As String
        Dim scSelectCommand As SqlClient.SqlCommand

        Try
            strSQL = "SELECT [TaskID], [ProjectKey], [TaskName], [TaskStartTime], [TaskDuration], [ParentTaskID], [TaskPercentComplele], [AllProperties], [RigName] FROM [tbTasks]"
            'Add WHERE clause
            For Each scParameter In aspParams
                If Not scParameter.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
                ElseIf TypeOf scParameter.Value Is String Then
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
                Else
                    sblWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
                End If
            Next scParameter
            If sblWhere.Count > 0 Then strSQL &= " WHERE " & Join(sblWhere.ToArray, " AND ")
            scSelectCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using scSelectCommand
                scSelectCommand.Parameters.AddRange(aspParams)
                Dim daTasks As New SqlClient.SqlDataAdapter(scSelectCommand)
                Using daTasks
                    GetRecordLike = New clsDstbTasks
                    daTasks.Fill(GetRecordLike, "tbTasks")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.GetRecord: Error retrieving data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Delete records from tbTasks for the given TaskID.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidTaskID As Guid)

        ' Removes every row whose TaskID equals the argument; a TaskID with no row deletes nothing
        ' and raises no error.
        Const strSQL As String = "DELETE FROM [tbTasks] WHERE [TaskID] = @TaskID"
        Dim scConnection As SqlClient.SqlConnection
        Dim scDeleteCommand As SqlClient.SqlCommand

        Try
            ' A new connection is opened from g_strConnectionString, so this delete is not part of
            ' any transaction the caller holds and takes effect as soon as the statement
            ' completes.
            scConnection = New SqlClient.SqlConnection(g_strConnectionString)
            Using scConnection
                scConnection.Open()
                scDeleteCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                Using scDeleteCommand
                    scDeleteCommand.Parameters.AddWithValue("@TaskID", guidTaskID)
                    ' The affected-row count returned by ExecuteNonQuery is discarded, so callers
                    ' cannot tell whether a row existed.
                    scDeleteCommand.ExecuteNonQuery()
                End Using
                ' Closing here is followed by disposal at End Using, which would also close the
                ' connection; both together do no harm.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.Delete: Error deleting data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete records from tbTasks for the given TaskID.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidTaskID As Guid)

        ' Runs on the caller's connection, which must already be open; a closed connection makes
        ' ExecuteNonQuery throw, and that error is wrapped below.
        Const strSQL As String = "DELETE FROM [tbTasks] WHERE [TaskID] = @TaskID"

        Try
            ' No transaction is set on this command, so if the connection has a pending local
            ' transaction SqlClient refuses to execute it; the overload taking stTransaction
            ' covers that case.
            Using cmmDelete As New SqlClient.SqlCommand(strSQL, scConnection)
                cmmDelete.Parameters.AddWithValue("@TaskID", guidTaskID)
                ' Zero affected rows is not treated as a failure.
                cmmDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.Delete: Error deleting data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete records from tbTasks for the given TaskID.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidTaskID As Guid)

        ' Same delete, enlisted in the caller's transaction, so it takes effect only if that
        ' transaction commits and is undone by a rollback.
        Const strSQL As String = "DELETE FROM [tbTasks] WHERE [TaskID] = @TaskID"

        Try
            ' The command uses the transaction's connection, so passing a transaction that belongs
            ' to a different connection makes execution fail, and that error is wrapped as well.
            Using cmmDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmmDelete.Parameters.AddWithValue("@TaskID", guidTaskID)
                ' The row count is ignored, and the connection and transaction are left open for
                ' the caller to finish.
                cmmDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbtbTasks.Delete: Error deleting data from table ""tbTasks"": " & ex.Message, ex)
        End Try

    End Sub

#End Region 'Methods

End Class
